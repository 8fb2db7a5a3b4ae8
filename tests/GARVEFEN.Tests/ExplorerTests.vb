Imports System.IO
Imports System.Reflection
Imports MELVANEX
Imports Xunit

''' <summary>
''' The explorer window itself: its start and a job that ends in its own message box, answered by
''' a timer while the handler runs.
''' </summary>
Public Class ExplorerTests

    ''' <summary>
    ''' Answers every modal window that opens while the named private handler runs. A WinForms timer
    ''' ticks every 100 ms on the UI thread, and the modal loop keeps pumping those ticks, so it
    ''' reaches windows that block the handler's call. Each message box has its private text
    ''' collected. Any other modal window gets xPath typed into its combo box.
    ''' </summary>
    Private Shared Function Answering(xForm As Object, xHandler As String, xPath As String) As List(Of String)
        Dim lBoxes As New List(Of String)
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick, Sub()
                                    ' Tag marks a window as handled, so a window still open on a
                                    ' later tick is not answered twice.
                                    For Each lBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.Tag Is Nothing).ToList
                                        lBox.Tag = "answered"
                                        If lBox.GetType.Name = "MessageBoxForm" Then
                                            lBoxes.Add(lBox.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lBox))
                                        Else
                                            ' Only a DropDown-style combo box takes typed text,
                                            ' which singles out the file name box.
                                            lBox.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = xPath
                                        End If
                                        ' The first button labelled OK or Open closes the window,
                                        ' whichever kind it is.
                                        lBox.Controls.OfType(Of Button).First(Function(b) {"OK", "Open"}.Contains(b.Text)).PerformClick()
                                    Next
                                End Sub
        lTimer.Start()
        Try
            xForm.GetType.GetMethod(xHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(xForm, {Nothing, EventArgs.Empty})
        Finally
            ' Disposed in Finally, so the timer stops even when the handler throws.
            lTimer.Dispose()
        End Try
        Return lBoxes
    End Function

    <Fact>
    Public Sub Start_ListsTheModelsButDummy_AndLoadRefusesAnotherModel()
        Using lExplorer As New frmExplorer
            lExplorer.Show()
            Dim lModels As String() = lExplorer.smuNewFile.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray
            Assert.Contains("CL32", lModels)
            Assert.DoesNotContain("DUMMY", lModels)
            ' Sorted before comparing, so the order of the tree's root nodes does not matter.
            Assert.Equal({"LAN", "Serial", "USB"}, lExplorer.tvw.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))

            ' The explorer's private data store, used to make and list the configurations behind
            ' the window.
            Dim lGarveFen As bpGarveFen = GetType(frmExplorer).GetField("mGarveFen", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(lExplorer)
            Dim lFile As String = Path.Combine(Path.GetTempPath(), "ex_" & Guid.NewGuid.ToString("N") & ".rgd")
            Assert.True(lGarveFen.SaveAsHwConfig(lGarveFen.NewHwConfig("DUMMY-0.00.00"), lFile), lGarveFen.ErrMessage)
            Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("CL32-1.00.00")
            lGarveFen.AddHwConfigToList(lConfig)
            ' Tagging the menu with the CL32 config's ID makes it the target of the load.
            lExplorer.mnuHwConfig.Tag = lConfig.ConfigID
            lExplorer.OpenFileDialog1.InitialDirectory = Path.GetTempPath()
            ' The dialog gets the DUMMY file, and loading it into the CL32 config ends in this
            ' single refusal.
            Assert.Equal({"It isn't same Hardware version."}, Answering(lExplorer, "smuModuleLoadFile_Click", lFile))
            File.Delete(lFile)
            lGarveFen.RemoveHwConfigFromList(lConfig)
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsTheVersionOfInitialXml()
        Using lAbout As New frmAbout
            lAbout.Show()
            Assert.Equal("Software Version: 1.0.0 (12/03/2015)", lAbout.lbVersion.Text)
        End Using
    End Sub

End Class
