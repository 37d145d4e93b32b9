' Supplies Russian captions for the Telerik RadWizard's Back, Next, Cancel, Finish and Help
' buttons by overriding the string lookup by id; the Help caption is wrapped in HTML underline
' markup.
Imports Telerik.WinControls.UI

Class MyWizardLocalizationProvider
    Inherits RadWizardLocalizationProvider

    Public Overrides Function GetLocalizedString(id As String) As String
        Select Case id
            Case "BackButtonText"
                Return "<   Назад"
            Case "NextButtonText"
                Return "Вперед   >"
            Case "CancelButtonText"
                Return "Отмена"
            Case "FinishButtonText"
                Return "Финиш"
            Case "HelpButtonText"
                Return "<html><u>Справка</u></html>"
            ' Any other id returns an empty string instead of the base provider's text.
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
