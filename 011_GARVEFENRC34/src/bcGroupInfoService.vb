Partial Public Class bcGroupInfo
    Inherits MELVANEX.cNStepEntity

    'Data Service
    Public Event GroupInfo_SetDataSource()
    Public Event GroupInfo_GetDataSource()


#Region "Methods"

#Region "Data Service Routines"

    ''' <summary>
    ''' Raises GroupInfo_SetDataSource for the data service.
    ''' </summary>
    Public Sub SetDataSource()
        ' With no handler attached, RaiseEvent does nothing, so the record is neither loaded nor
        ' saved.
        RaiseEvent GroupInfo_SetDataSource()
    End Sub

    ''' <summary>
    ''' Raises GroupInfo_GetDataSource for the data service.
    ''' </summary>
    Public Sub GetDataSource()
        RaiseEvent GroupInfo_GetDataSource()
    End Sub

#End Region

#End Region

End Class
