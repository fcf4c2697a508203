' Lets the user choose between a single-scenario map and a hazard map built from a chosen interval
' count and a checked list of return periods, then calls Main.BuildHazardMaps. The two radio
' handlers keep the buttons opposite, copy the mode into SingleScenario and enable the hazard
' controls only in hazard mode. The list buttons check all, invert or add return periods, and OK
' sets the public DialogResult field from the mode, Nint and the checked items.
Imports Crisis
Imports WELTEZO_Aplication.GeneralFunctions
Imports WELTEZO_Aplication.GeneralFunctions.FileText
Imports WELTEZO_Aplication.GeneralFunctions.FileText.FileFunct


Public Class DialogHazardMap
    ''' <summary>
    ''' Set from DomainUpDownNInt's text; zero makes OK report Cancel in hazard mode.
    ''' </summary>
    Public Nint As Integer

    Public SingleScenario As Boolean
    ''' <summary>
    ''' This field shadows the inherited form property, so assignments inside this class go to the
    ''' field.
    ''' </summary>
    Public DialogResult As DialogResult


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        DialogResult = Windows.Forms.DialogResult.OK
        If SingleScenario Then
        Else
            ' In hazard mode, either zero intervals or an empty selection turns the result to
            ' Cancel; both checks may fire.
            If Nint = 0 Then DialogResult = Windows.Forms.DialogResult.Cancel
            If NothingSelected() Then DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Main.BuildHazardMaps()

    End Sub

    Private Sub DoCheckTret(ByVal estado As Boolean)
        For i = 0 To Me.CheckedListBoxTret.Items.Count - 1
            Me.CheckedListBoxTret.SetItemChecked(i, estado)
        Next
    End Sub

    Private Sub ButtonInvertCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInvertCheck.Click
        InvertCheckTret()
    End Sub

    Private Sub InvertCheckTret()
        For i = 0 To Me.CheckedListBoxTret.Items.Count - 1
            Me.CheckedListBoxTret.SetItemChecked(i, Not Me.CheckedListBoxTret.GetItemChecked(i))
        Next
    End Sub

    Private Sub ButtonAddTret_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddTret.Click
        Dim CC As String

        CC = InputBox(My.Resources.AddReturnPeriod)
        ' Empty or non-numeric input adds nothing; input such as "50" is added already checked.
        If CC = "" Or Not (IsNumeric(CC)) Then Exit Sub
        Me.CheckedListBoxTret.Items.Add(CC, True)


    End Sub


    Private Sub DomainUpDownNInt_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDownNInt.SelectedItemChanged
        ' The text is implicitly converted to Integer, so "3" yields Nint = 3.
        Me.Nint = DomainUpDownNInt.Text
    End Sub


 
    ''' <summary>
    ''' Returns True when no item is checked, including when the list is empty.
    ''' </summary>
    Private Function NothingSelected() As Boolean
        NothingSelected = True
        For i = 0 To Me.CheckedListBoxTret.Items.Count - 1
            If Me.CheckedListBoxTret.GetItemCheckState(i) = CheckState.Checked Then NothingSelected = False
        Next
    End Function

    Private Sub ButtonCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCheckAll.Click
        DoCheckTret(True)
    End Sub

    Private Sub RadioButtonEsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEsc.CheckedChanged
        ' Setting the other button raises its handler, which sets this one to the same state
        ' again, so both handlers settle on matching values.
        Me.RadioButtonHaz.Checked = Not Me.RadioButtonEsc.Checked
        Me.SingleScenario = RadioButtonEsc.Checked
        Me.GroupBox1.Enabled = RadioButtonHaz.Checked
        Me.DomainUpDownNInt.Enabled = RadioButtonHaz.Checked
    End Sub

    Private Sub RadioButtonHaz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHaz.CheckedChanged
        Me.RadioButtonEsc.Checked = Not Me.RadioButtonHaz.Checked
        Me.SingleScenario = RadioButtonEsc.Checked
        Me.GroupBox1.Enabled = RadioButtonHaz.Checked
        Me.DomainUpDownNInt.Enabled = RadioButtonHaz.Checked
    End Sub
   
End Class
