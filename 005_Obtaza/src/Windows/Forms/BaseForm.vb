Namespace Windows.Forms
''' <summary>
''' Base of the library's dialogs: form mode hooks, the ButtonPanel's buttons, validation through
''' the form's ErrorProvider, error display and the busy cursor.
''' </summary>
Public Class BaseForm
    Inherits System.Windows.Forms.Form

    Private _formMode As FormDisplayMode = FormDisplayMode.View
    Private _formIsDirty As Boolean = False
    Private _dialogCancelled As Boolean = True

    ''' <summary>
    ''' With initializeButtonPanel the Save/Ok, Cancel and Close buttons of the form's ButtonPanel
    ''' are hooked to OnSaveButton_Clicked, OnCancelButton_Clicked and Close.
    ''' </summary>
    Public Sub InitializeForm(ByVal initializeButtonPanel As Boolean)
        _dialogCancelled = True
        If Not initializeButtonPanel Then Exit Sub
        For Each panel As Control In Me.Controls
            If TypeOf panel Is ButtonPanel Then
                For Each btn As Control In panel.Controls
                    Select Case btn.Name
                        Case "btnSave", "btnOk" : AddHandler btn.Click, AddressOf OnSaveButton_Clicked
                        Case "btnCancel" : AddHandler btn.Click, AddressOf OnCancelButton_Clicked
                        Case "btnClose" : AddHandler btn.Click, Sub(s, e) Me.Close()
                    End Select
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Setting Add calls OnInitializeFormAddMode; View and Edit call OnInitializeFormViewMode.
    ''' </summary>
    Public Property FormMode() As FormDisplayMode
        Get
            Return _formMode
        End Get
        Set(ByVal value As FormDisplayMode)
            Dim previous As FormDisplayMode = _formMode
            _formMode = value
            If value = FormDisplayMode.Add Then
                OnInitializeFormAddMode()
            Else
                OnInitializeFormViewMode(previous, value)
            End If
        End Set
    End Property

    Protected Overridable Sub OnInitializeFormAddMode()
    End Sub

    Protected Overridable Sub OnInitializeFormViewMode(ByVal previousState As FormDisplayMode, ByVal currentState As FormDisplayMode)
    End Sub

    Protected Overridable Sub OnSaveButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        _dialogCancelled = False
        _formIsDirty = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Protected Overridable Sub OnCancelButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        _dialogCancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' True unless Save or Ok ended the form.
    ''' </summary>
    Public ReadOnly Property DialogCancelled() As Boolean
        Get
            Return _dialogCancelled
        End Get
    End Property

    Protected Overridable Property IsDirty() As Boolean
        Get
            Return _formIsDirty
        End Get
        Set(ByVal value As Boolean)
            _formIsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the controls' validation, then offers each control holding an error of the form's
    ''' ErrorProvider to ProcessInvalidControl; False if any of them is not ignored.
    ''' </summary>
    Protected Function ValidateForm() As Boolean
        Me.ValidateChildren()
        Dim isValid As Boolean = True
        For Each field As Reflection.FieldInfo In Me.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Dim provider As ErrorProvider = TryCast(field.GetValue(Me), ErrorProvider)
            If provider IsNot Nothing Then isValid = ValidateControls(Me, provider) And isValid
        Next
        Return isValid
    End Function

    Private Function ValidateControls(ByVal parent As Control, ByVal provider As ErrorProvider) As Boolean
        Dim isValid As Boolean = True
        ' A copy of the list, and no tab pages: Mono's GetError adds the provider's icon control to the parent.
        For Each ctl As Control In parent.Controls.Cast(Of Control)().ToArray()
            If TypeOf ctl IsNot TabPage AndAlso provider.GetError(ctl) <> String.Empty Then
                Dim args As New InvalidControlEventArgs(ctl)
                ProcessInvalidControl(Me, args)
                If Not args.Ignore Then isValid = False
            End If
            isValid = ValidateControls(ctl, provider) And isValid
        Next
        Return isValid
    End Function

    Protected Overridable Sub ProcessInvalidControl(ByVal sender As Object, ByVal e As InvalidControlEventArgs)
    End Sub

    Protected Sub HandleError(ByVal ex As Exception)
        MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.ProductName)
    End Sub

    Protected Sub CursorBusy()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Protected Sub CursorDefault()
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
