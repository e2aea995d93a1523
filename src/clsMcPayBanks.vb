' Holds the help text for the MC&PAY Bank File screen and shows it as HTML in the main window's
' help text control. It also exposes a public table field that starts as Nothing.
Imports QSSNETBase
Imports QSSNETShared

Public Class clsMcPayBanks
''' <summary>
''' Public, so a caller can assign the table; it stays Nothing until one does.
''' </summary>
Public clsASCMCVC_MID As QSSNETBase.ASCTable = Nothing
#Region "Public Functions"


#Region "Button  Event"
    ''' <summary>
    ''' Builds the help text and replaces whatever the help control showed before.
    ''' </summary>
    Public Sub TalkingPoints()
        Dim PS As String = ""

        ' Chr(13) marks each line break so one Replace call can later turn every break into HTML.
        ' A bare Chr(13) next to another one gives an empty line between paragraphs.
        PS = "MC&PAY Bank File Information: " +
        Chr(13) + "This option allows a File User to manage the " +
        Chr(13) + "MC&PAY Bank File data populated on the " +
        Chr(13) + "'Enter or Initialize MC&PAY VC Data' Panel.  " +
        Chr(13) +
        Chr(13) + "To add a new entry, type the data requested on " +
        Chr(13) + "one of the panels and click the 'Add' button. " +
        Chr(13) + "The requested entry field is highlighted in red so it can be identified." +
        Chr(13) + "The new item will appear on the Table Grid." +
        Chr(13) + "Repeat this process for every line you wish to add to the file. " +
        Chr(13) +
        Chr(13) + "To update a Table Grid line item, click the " +
        Chr(13) + "desired Table Grid line for update.  The information is transferred " +
        Chr(13) + "to the appropriate panel where changes can be made." +
        Chr(13) + "After the desired changes are entered, click the 'Update' " +
        Chr(13) + "button and the updated information is written to the Table Grid." +
        Chr(13) + "To delete a line item, click the " +
        Chr(13) + "desired Table Grid line for deletion.  The information is transferred " +
        Chr(13) + "to the panel for display.  Depress the 'Delete' button and the line is deleted." +
        Chr(13) +
        Chr(13) + "Click the 'Close' button to exit with no action." +
        Chr(13) +
        Chr(13) + "Click the 'FINISH' button to re-write the client's " +
        Chr(13) + "MC&PAY Bank file and exit the function.  This action is mandatory to update the file with new data."
        ' Each Chr(13) becomes "<br>", so two in a row give "<br><br>", a visible blank line,
        ' before the text is wrapped in html and body tags.
        mdiMain.ucHelpText.Text = "<html><body>" + PS.Replace(Chr(13), "<br>") + "</body></html>"
    End Sub
#End Region
#End Region

End Class
