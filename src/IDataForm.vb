' Declares the contract a data-editing form exposes: showing and closing it, displaying data under
' a DATA_FORM_MODE, marking or clearing a dirty flag, and getting, validating, saving and deleting
' data. Each operation has a parameterless overload and one taking an object argument. Four events
' report form lifecycle and data changes to listeners.
Imports TELTANORSystem.ConstantsAndStructures

Public Interface IDataForm

#Region " public events "

    Event DataFormClosed(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Handlers receive FormClosingEventArgs, whose Cancel property can keep the form from closing.
    ''' </summary>
    Event DataFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    Event DataFormShown(ByVal sender As Object, ByVal e As System.EventArgs)
    Event DataObjectChanged(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " public subroutines "

    Sub ShowForm(caller As Object)
    Sub ShowForm(caller As Object, mode As TELTANOREnumerations.DATA_FORM_MODE)

    Sub CloseForm()
    Sub CloseForm(ByVal caller As Object)
    Sub DisplayData()
    Sub DisplayData(ByVal data As Object)
    Sub DisplayData(ByVal data As Object, mode As TELTANOREnumerations.DATA_FORM_MODE)
    Sub SetFormMode()
    Sub SetFormMode(mode As TELTANOREnumerations.DATA_FORM_MODE)
    Sub DisplayStatus(ByVal msg As String)
    ''' <summary>
    ''' Callers may omit extraMessage, which then defaults to an empty string.
    ''' </summary>
    Sub DisplayMode(ByVal theMode As TELTANOREnumerations.DATA_FORM_MODE, Optional ByVal extraMessage As String = "")
    Sub ClearForm()
    Sub ClearDirtyFlag()
    Sub SetDirtyFlag()

#End Region

#Region " public functions "

    Sub GetData()
    Sub GetData(ByVal parms As Object)
    ''' <summary>
    ''' Each SaveData, ValidateData and DeleteData overload reports its outcome as a Boolean result.
    ''' </summary>
    Function SaveData() As Boolean
    Function SaveData(ByVal data As Object) As Boolean
    Function ValidateData() As Boolean
    Function ValidateData(ByVal data As Object) As Boolean
    Function DeleteData() As Boolean
    Function DeleteData(ByVal data As Object) As Boolean

#End Region

End Interface
