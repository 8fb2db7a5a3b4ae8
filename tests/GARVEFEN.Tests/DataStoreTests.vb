Imports System.IO
Imports MELVANEX
Imports Xunit

''' <summary>
''' The explorer's data jobs through bpGarveFen and cDaConn, as frmExplorer joins them; run from
''' the output folder, which holds garvefen.cnf, RegData.tpl and the model templates.
''' </summary>
Public Class DataStoreTests

    ''' <summary>
    ''' Shared with DeviceTests. It opens the data store over OleDb with garvefen.cnf in the working
    ''' folder. If InitData returns False, the calling test fails with the store's ErrMessage as the
    ''' reason, so callers only continue with a loaded bpGarveFen.
    ''' </summary>
    Friend Shared Function StartGarveFen() As bpGarveFen
        Dim lGarveFen As New bpGarveFen
        Assert.True(lGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False", 1000)), lGarveFen.ErrMessage)
        Return lGarveFen
    End Function

    <Fact>
    Public Sub Start_ReadsModelsAndTypeMap()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        ' Rows.Find only works on a keyed table, so a non-null row shows the model list was both
        ' loaded and keyed.
        Assert.NotNull(lGarveFen.HwModelTB.Rows.Find("DUMMY-0.00.XX"))
        Assert.Equal("System.UInt16", lGarveFen.RegDatatypeMapDT.Rows.Find("UINT16")("maptotype"))
    End Sub

    <Fact>
    Public Sub Start_WithoutConfigFile_Fails()
        ' A bare bpGarveFen is used here because StartGarveFen would assert that InitData
        ' succeeds.
        Dim lGarveFen As New bpGarveFen
        Assert.False(lGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=missing.cnf;Persist Security Info=False", 1000)))
        ' The failed InitData must not leave a missing.cnf file behind.
        Assert.False(File.Exists("missing.cnf"))
    End Sub

    <Fact>
    Public Sub NewSaveAsSaveOpen_RoundTripsEveryRow()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        Assert.NotNull(lConfig)
        lGarveFen.AddHwConfigToList(lConfig)
        ' This is the first config added to a fresh bpGarveFen, so its unsaved name ends in 1.
        Assert.Equal("New_DUMMY_1", lConfig.FileName)
        Assert.True(lConfig.IsNewFile)

        ' A Guid in the name keeps repeated runs from sharing a file.
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "ds_" & Guid.NewGuid.ToString("N") & ".rgd")
        ' SaveAsHwConfig writes the file and also makes the full path the config's FileName.
        Assert.True(lGarveFen.SaveAsHwConfig(lConfig, lFile), lGarveFen.ErrMessage)
        Assert.Equal(lFile, lConfig.FileName)

        ' Save writes a changed value into the existing file.
        lConfig.GetPageDT("SystemInfo").Rows(0)("Module_Name") = "Tank 7"
        Assert.True(lGarveFen.SaveHwConfig(lConfig), lGarveFen.ErrMessage)

        ' The file is read back as a table keyed on Page_Name and Reg_Name. Each in-memory row is
        ' then found by that pair and its Reg_Value compared.
        Dim lSaved As DataTable = lGarveFen.GetConfigFileData(lFile)
        Assert.Equal(lConfig.RegData.Rows.Count, lSaved.Rows.Count)
        For Each lRow As DataRow In lConfig.RegData.Rows
            Assert.Equal(lRow("Reg_Value"), lSaved.Rows.Find(New Object() {lRow("Page_Name"), lRow("Reg_Name")})("Reg_Value"))
        Next

        ' The model ID and module name come from the file's data, and a config opened from disk is
        ' not new.
        Dim lOpened As HwConfigBase = lGarveFen.OpenHwConfig(lFile)
        Assert.NotNull(lOpened)
        Assert.Equal("DUMMY-0.00.00", lOpened.Model_ID)
        Assert.Equal("Tank 7", lOpened.Module_name)
        Assert.False(lOpened.IsNewFile)
        ' Only lConfig was added to the list, so only it is removed.
        Assert.True(lGarveFen.RemoveHwConfigFromList(lConfig))
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub Open_NotAConfigFile_Fails()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lFile As String = Path.GetTempFileName()
        File.WriteAllText(lFile, "not a config file")
        Assert.Null(lGarveFen.OpenHwConfig(lFile))
        Assert.False(String.IsNullOrEmpty(lGarveFen.ErrMessage))
        File.Delete(lFile)

        ' A data file without a model's SystemInfo rows, such as the empty template.
        lFile = Path.Combine(Path.GetTempPath(), "ds_" & Guid.NewGuid.ToString("N") & ".rgd")
        ' The register data template is a readable data file but has no model's SystemInfo rows,
        ' so it gets the format message rather than a read error.
        File.Copy(bpGarveFen.TemplateFile_RegisterData, lFile)
        Assert.Null(lGarveFen.OpenHwConfig(lFile))
        Assert.Equal("It isn't zaldedor config file format.", lGarveFen.ErrMessage)
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub LoadDataAndSetDefault_ReplaceTheValues()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lSource As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        lSource.GetPageDT("SystemInfo").Rows(0)("Module_Name") = "Pump 3"
        Dim lFile As String = Path.Combine(Path.GetTempPath(), "ds_" & Guid.NewGuid.ToString("N") & ".rgd")
        Assert.True(lGarveFen.SaveAsHwConfig(lSource, lFile), lGarveFen.ErrMessage)

        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        Dim lData As DataTable = lGarveFen.GetConfigFileData(lFile)
        ' The file's model ID must match the config's model before SetRegData takes its values.
        Assert.Equal(lConfig.Model_ID, dsaRegData.GetModelID(lData))
        Assert.True(lConfig.SetRegData(lData), lConfig.ErrMessage)
        Assert.Equal("Pump 3", lConfig.Module_name)

        ' Resetting clears the module name to an empty string. This config never went through
        ' AddHwConfigToList, and it is still not marked new afterwards.
        Assert.True(lConfig.SetToDefaultConfig(), lConfig.ErrMessage)
        Assert.Equal("", lConfig.Module_name)
        Assert.False(lConfig.IsNewFile)
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub Save_FileGone_Fails()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        lGarveFen.AddHwConfigToList(lConfig)
        ' The config only has its unsaved name New_DUMMY_1 and no file behind it, so SaveHwConfig
        ' fails instead of creating one.
        Assert.False(lGarveFen.SaveHwConfig(lConfig))
        Assert.Contains("File is not exist.", lGarveFen.ErrMessage)
    End Sub

End Class
