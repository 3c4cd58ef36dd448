''' <summary>
''' What TabGroupSettingsControl's editors share: filling a combo with the values of a setting's
''' enumeration, and turning a three-state check box into a DefaultableBoolean and back.
''' </summary>
Public Class Utilities

    ''' <summary>Empties the combo (no setting to show).</summary>
    Public Shared Sub ClearCombo(ByVal Combo As ComboBox)
        Combo.Items.Clear()
        Combo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Fills the combo with every value of Value's enumeration (the items are the enum values
    ''' themselves, so SelectedItem converts straight back) and selects Value.
    ''' </summary>
    Public Shared Sub InitializeCombo(ByVal Value As [Enum], ByVal Combo As ComboBox)
        Combo.Items.Clear()
        For Each V As Object In [Enum].GetValues(Value.GetType())
            Combo.Items.Add(V)
        Next
        Combo.SelectedItem = Value
    End Sub

    ''' <summary>True is Checked, False Unchecked and Default Indeterminate.</summary>
    Public Shared Function GetCheckState(ByVal Value As Infragistics.Win.DefaultableBoolean) As CheckState
        Select Case Value
            Case Infragistics.Win.DefaultableBoolean.True
                Return CheckState.Checked
            Case Infragistics.Win.DefaultableBoolean.False
                Return CheckState.Unchecked
            Case Else
                Return CheckState.Indeterminate
        End Select
    End Function

    ''' <summary>Checked is True, Unchecked False and Indeterminate Default.</summary>
    Public Shared Function GetDefaultableBoolean(ByVal State As CheckState) As Infragistics.Win.DefaultableBoolean
        Select Case State
            Case CheckState.Checked
                Return Infragistics.Win.DefaultableBoolean.True
            Case CheckState.Unchecked
                Return Infragistics.Win.DefaultableBoolean.False
            Case Else
                Return Infragistics.Win.DefaultableBoolean.Default
        End Select
    End Function

End Class
