Imports MELVANEX
Imports Xunit

Public Class MelvanexTests

    <Fact>
    Public Sub PageInfo_IsFlatUnlessItNamesADefinedType()
        Dim ldt As New DataTable("page_info")
        ldt.Columns.Add("page_name", GetType(String))
        ldt.Columns.Add("Page_typeof", GetType(String))
        ldt.Columns.Add("page_no", GetType(Integer))

        ' A DBNull type leaves the page flat.
        Assert.False(New bcPageInfo(ldt.Rows.Add("SystemInfo", DBNull.Value, 1)).IsDefinedType)
        ' So does a type of blanks only, which is not taken as a type name.
        Assert.False(New bcPageInfo(ldt.Rows.Add("Network_Info", "  ", 2)).IsDefinedType)
        Dim lGrid As New bcPageInfo(ldt.Rows.Add("Analog_Info", "AnalogType", 3))
        ' Any other text marks a defined type, and Page_TypeOf returns it as given.
        Assert.True(lGrid.IsDefinedType)
        Assert.Equal("AnalogType", lGrid.Page_TypeOf)
    End Sub

End Class
