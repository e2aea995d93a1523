' Handles the import form's menu and toolbar commands for saving, printing the screen and
' outputting the PV grid. Save And Stay may first store the header description as a reuse value,
' then calls SaveData. On success it reads _PVNumbersToAddToPVSearchResultsSL to count and report
' the saved PV numbers in the status bar and a message box. The Finally block always restores the
' cursor and clears the status text only if it is still the processing message.
Imports TELTANORSystem.Base
Imports TELTANORSystem.Database
Imports TELTANORSystem.GUI
Imports TELTANORSystem.GUI.Forms
Imports TELTANORSystem.GUI.Controls
Imports CybeLia.modGWServices
Imports TELTANORSystem.GUI.Menu
Imports System.Data.SqlClient

Partial Public Class frmImportPV
    Inherits System.Windows.Forms.Form

#Region " MDI Menu Methods "

    Private Sub SaveAndStayMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAndStayMenuItem.Click, tsbSaveandStay.Click
        Try

            ' Errors while storing the reuse description are swallowed so they never stop the save
            ' below.
            Try

                Me.Cursor = Cursors.WaitCursor
                DisplayStatus("Processing Save And Stay ...")

                If _PrefReuseInvoiceDescription Then
                    'Vendor number cannot be changed here so it is not set as a reuse value here
                    If Trim(qtbHeaderDesc.Text) <> "" Then
                        ChangeReuseValues(ReuseChoices.InvoiceDescription, Nothing, Nothing, qtbHeaderDesc)
                    End If
                End If

            Catch ex As Exception
            End Try

            Dim pvsInserted As Integer = 0
            Dim firstPVInserted As String = ""
            Dim lastPVInserted As String = ""

            ' Results are reported only when SaveData returns True; any exception it throws is
            ' shown as "Save Failed" by the outer Catch.
            If SaveData() Then

                Dim sPVsInserted As String = ""

                If _PVNumbersToAddToPVSearchResultsSL IsNot Nothing Then

                    Dim oDictionaryEntry As System.Collections.DictionaryEntry

                    For Each oDictionaryEntry In _PVNumbersToAddToPVSearchResultsSL

                        pvsInserted += 1 'Number of PVs inserted

                        'The PV numbers are already sorted so the first one inserted is the first PV number
                        'and the last one inserted is the last PV number
                        If sPVsInserted = "" Then
                            sPVsInserted = oDictionaryEntry.Value.ToString
                            firstPVInserted = sPVsInserted
                        Else
                            sPVsInserted += ", " + oDictionaryEntry.Value.ToString
                            lastPVInserted = oDictionaryEntry.Value.ToString
                        End If

                    Next

                End If

                ' More than 10 numbers shows only the range; for example, 12 entries report "12 PV
                ' numbers added from" the first "to" the last. Exactly 1 names that number, and 0
                ' or 2 to 10 show the full comma-separated list.
                If pvsInserted > 10 Then
                    DisplayStatus("Save Succeeded.  " + pvsInserted.ToString + " PV numbers added from " + firstPVInserted + " to " + lastPVInserted)

                    MessageBox.Show(pvsInserted.ToString + " PV numbers added" + ControlChars.NewLine + "from " + firstPVInserted + " through " + lastPVInserted, "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If pvsInserted = 1 Then

                        DisplayStatus("Save Succeeded.  PV number " + firstPVInserted + " added")

                        MessageBox.Show("PV number " + firstPVInserted + " added", "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        DisplayStatus("Save Succeeded.  " + pvsInserted.ToString + " PV numbers added: " + sPVsInserted)

                        MessageBox.Show("PV numbers added:" + ControlChars.NewLine + sPVsInserted, "Save Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default

            ' The status text is cleared only if it still reads the processing text, so the
            ' success status set above stays visible.
            If _SSManager.getStatusMessage() = "Processing Save And Stay ..." Then
                DisplayStatus("")
            End If
        End Try

    End Sub

    Private Sub PrintScreenMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintScreenMenuItem.Click, tsbPrintScreen.Click
        ' Prints the whole form as it currently appears on screen.
        PrintForm(Me)
    End Sub

    Private Sub tsmGridOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGridOutput.Click, tsbGridOutput.Click
        ' Passes the grid output request to the PV grid control.
        qgPV.OutputGrid()
    End Sub

#End Region

End Class
