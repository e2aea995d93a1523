Imports TELTANORSystem.GUI.Controls
Partial Public Class frmEDD542ED
    Inherits System.Windows.Forms.Form
    Implements IDataForm

#Disable Warning TELTANOR004 ' Control should be a TELTANOR Control

#Enable Warning TELTANOR004 ' Control should be a TELTANOR Control

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Message 16 sets the flag before MyBase.WndProc runs, so it is already True while the
        ' base class handles that message. Nothing here sets it back to False.
        If m.Msg = 16 Then _SkipValidation = True
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' Only resets the flag and leaves field contents as they are.
    ''' </summary>
    Public Sub ClearDirtyFlag() Implements IDataForm.ClearDirtyFlag
        Me.IsDirty = False
    End Sub

    ''' <summary>
    ''' Resets only the entry fields. IsDirty, the audit labels, qcbDiNo and the vendor display are
    ''' left as they are, so call ClearDirtyFlag separately if the cleared form should count as
    ''' unchanged. Date pickers use ClearDate rather than Clear, and both check boxes return to
    ''' unchecked.
    ''' </summary>
    Public Sub ClearForm() Implements IDataForm.ClearForm
        Me.qdpReportedDate.ClearDate()
        Me.qtbFirstName.Clear()
        Me.qtbMI.Clear()
        Me.qtbLastName.Clear()
        Me.qmtbSSN.Clear()
        Me.qtbAddress1.Clear()
        Me.qtbAddress2.Clear()
        Me.qtbAddress3.Clear()
        Me.qtbCity.Clear()
        Me.qtbState.Clear()
        Me.qmtbZip.Clear()
        Me.qdpStartDate.ClearDate()
        Me.qdpEndDate.ClearDate()
        Me.qmbAmount.Clear()
        Me.qchkOngoing.Checked = False
        Me.qchkEDD542Flag.Checked = False
    End Sub

    Public Sub CloseForm() Implements IDataForm.CloseForm
        ' Set before Close() so the flag is already True while Close runs its closing events. It
        ' is never reset here, so a form that cancels its close keeps it True.
        _FormClosing = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The caller is ignored; this behaves exactly like the parameterless overload.
    ''' </summary>
    Public Sub CloseForm(caller As Object) Implements IDataForm.CloseForm
        CloseForm()
    End Sub

    ''' <summary>
    ''' Has no setter, so only code inside the class can change the value through _CurrDataObject.
    ''' </summary>
    Public ReadOnly Property CurrDataObject As Object
        Get
            Return _CurrDataObject
        End Get
    End Property

    Public Function DeleteData() As Boolean Implements IDataForm.DeleteData
    End Function

    Public Function DeleteData(ByVal data As Object) As Boolean Implements IDataForm.DeleteData
    End Function

End Class
