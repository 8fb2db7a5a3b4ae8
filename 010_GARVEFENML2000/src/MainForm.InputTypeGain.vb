' Fills in defaults on the main form when the user picks an analog input type or a gain range, and
' opens the counter preset window. Choosing an input type writes a unit and matching scale and
' input limits into element 1 of the per-input text box arrays. Choosing a gain writes a fixed
' minimum and maximum into two read-only boxes, or unlocks them for a custom range. The two
' digital input check box handlers have empty bodies.
Imports MELVANEX.ML2000XX
Imports System.IO.Ports


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change in the second input type list. Entries are matched with
    ''' Contains on their display text, and the first matching branch wins, so an entry whose text
    ''' contains an earlier test string takes that earlier branch. For example, any text containing
    ''' "RTD Type PT 1000" also contains "RTD Type PT 100"; both branches set the same values.
    ''' </summary>
    Private Sub cbxAiType2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxAiType2.SelectedIndexChanged
        ' Header lines such as "--- THERMOCOUPLE ---" cannot be kept as a choice. Moving the index
        ' to the next item raises this event again, so the handler runs a second time for the
        ' first real entry under that header.
        If cbxAiType2.SelectedItem.ToString.Contains("--- THERMOCOUPLE ---") Then
            cbxAiType2.SelectedIndex += 1
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("--- RTD ---") Then
            cbxAiType2.SelectedIndex += 1
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("--- RESISTOR ---") Then
            cbxAiType2.SelectedIndex += 1
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("--- VOLTAGE ---") Then
            cbxAiType2.SelectedIndex += 1
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("--- CURRENT ---") Then
            cbxAiType2.SelectedIndex += 1
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type R") Then
            ' Every entry below writes the same limits to both the scale boxes and the input
            ' boxes. The scaled reading therefore equals the raw reading until the user edits the
            ' scale. For example, Type R gives Celsius with 0 to 1700 on both pairs.
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1700" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "1700" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type S") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1700" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "1700" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type K") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1300" : txtAiMinScls(1).Text = "-250" : txtAiMaxIns(1).Text = "1300" : txtAiMinIns(1).Text = "-250"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type E") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1000" : txtAiMinScls(1).Text = "-200" : txtAiMaxIns(1).Text = "1000" : txtAiMinIns(1).Text = "-200"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type J") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1200" : txtAiMinScls(1).Text = "-200" : txtAiMaxIns(1).Text = "1200" : txtAiMinIns(1).Text = "-200"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type T") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "400" : txtAiMinScls(1).Text = "-250" : txtAiMaxIns(1).Text = "400" : txtAiMinIns(1).Text = "-250"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Thermocouple Type B") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "1800" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "1800" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("RTD Type CU 10") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "250" : txtAiMinScls(1).Text = "-100" : txtAiMaxIns(1).Text = "250" : txtAiMinIns(1).Text = "-100"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("RTD Type PT 100") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "800" : txtAiMinScls(1).Text = "-200" : txtAiMaxIns(1).Text = "800" : txtAiMinIns(1).Text = "-200"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("RTD Type JPT 100") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "600" : txtAiMinScls(1).Text = "-200" : txtAiMaxIns(1).Text = "600" : txtAiMinIns(1).Text = "-200"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("RTD Type PT 1000") Then
            txtAiUnits(1).Text = "Celsius" : txtAiMaxScls(1).Text = "800" : txtAiMinScls(1).Text = "-200" : txtAiMaxIns(1).Text = "800" : txtAiMinIns(1).Text = "-200"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Resistor Range 0-600 Ohm") Then
            txtAiUnits(1).Text = "Ohm" : txtAiMaxScls(1).Text = "600" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "600" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Resistor Range 0-1200 Ohm") Then
            txtAiUnits(1).Text = "Ohm" : txtAiMaxScls(1).Text = "1200" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "1200" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Resistor Range 0-4000 Ohm") Then
            txtAiUnits(1).Text = "Ohm" : txtAiMaxScls(1).Text = "4000" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "4000" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-80 mV") Then
            txtAiUnits(1).Text = "mV" : txtAiMaxScls(1).Text = "80" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "80" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-150 mV") Then
            txtAiUnits(1).Text = "mV" : txtAiMaxScls(1).Text = "150" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "150" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-1 V") Then
            txtAiUnits(1).Text = "V" : txtAiMaxScls(1).Text = "1" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "1" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-5 V") Then
            txtAiUnits(1).Text = "V" : txtAiMaxScls(1).Text = "5" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "5" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-10 V") Then
            txtAiUnits(1).Text = "V" : txtAiMaxScls(1).Text = "10" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "10" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-15 V") Then
            txtAiUnits(1).Text = "V" : txtAiMaxScls(1).Text = "15" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "15" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Voltage Range 0-30 V") Then
            txtAiUnits(1).Text = "V" : txtAiMaxScls(1).Text = "30" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "30" : txtAiMinIns(1).Text = "0"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Current Range 4-20 mA") Then
            txtAiUnits(1).Text = "mA" : txtAiMaxScls(1).Text = "20" : txtAiMinScls(1).Text = "4" : txtAiMaxIns(1).Text = "20" : txtAiMinIns(1).Text = "4"
        ElseIf cbxAiType2.SelectedItem.ToString.Contains("Current Range 0-20 mA") Then
            txtAiUnits(1).Text = "mA" : txtAiMaxScls(1).Text = "20" : txtAiMinScls(1).Text = "0" : txtAiMaxIns(1).Text = "20" : txtAiMinIns(1).Text = "0"
        End If
    End Sub
    ''' <summary>
    ''' Maps the gain list position to a fixed input range. Both boxes are locked first, so only the
    ''' last position (7) leaves them editable. If nothing is selected (index -1), no branch
    ''' matches, and the previous text stays with the boxes locked.
    ''' </summary>
    Private Sub cbxGain_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxGain.SelectedIndexChanged
        txtMinVal.ReadOnly = True
        txtMaxVal.ReadOnly = True
        If cbxGain.SelectedIndex = 0 Then
            ' The numbers are assigned to Text and turned into strings by Visual Basic's implicit
            ' conversion. For example, 0.1 shows as "0.1".
            txtMinVal.Text = 0
            txtMaxVal.Text = 0.1
        ElseIf cbxGain.SelectedIndex = 1 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 0.5
        ElseIf cbxGain.SelectedIndex = 2 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 1
        ElseIf cbxGain.SelectedIndex = 3 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 2
        ElseIf cbxGain.SelectedIndex = 4 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 5
        ElseIf cbxGain.SelectedIndex = 5 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 10
        ElseIf cbxGain.SelectedIndex = 6 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 30
        ElseIf cbxGain.SelectedIndex = 7 Then
            ' Position 7 is the custom range: the minimum starts at 0 and the maximum is cleared,
            ' so the user must type both limits.
            txtMinVal.Text = 0
            txtMinVal.ReadOnly = False
            txtMaxVal.Text = ""
            txtMaxVal.ReadOnly = False
        End If
    End Sub
    Private Sub btnPsetCnt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPsetCnt.Click
        ' Opens the preset counter window as a modal dialog, so the main form waits until it is
        ' closed.
        mHwConfig.PresetDisp.ShowDialog()
    End Sub

#Region "ML2000 Hardware Configuration Form"

    Private Sub chkDi1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDi1.CheckedChanged
    End Sub

    Private Sub chkDi2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDi2.CheckedChanged
    End Sub
#End Region

End Class
