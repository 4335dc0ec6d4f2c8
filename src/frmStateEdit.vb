' Adds a new state through a dialog. Save checks that a name was entered and that no stored state
' already has it, then inserts it. The new ID goes into StateID for the caller, and DialogResult
' is set to OK. The text is used as typed, without trimming, for both the lookup and the insert.
Imports System.Windows.Forms

Public Class frmStateEdit

    Private m_lngStateID As Long
    ''' <summary>
    ''' Stays zero until a save succeeds, so callers should read it only after an OK result.
    ''' </summary>
    Public ReadOnly Property StateID As Long
        Get
            Return m_lngStateID
        End Get
    End Property

    Private Function ValidateForm() As Boolean

        ValidateForm = True
        Try

            If String.IsNullOrEmpty(txtState.Text) Then

                SetClearError(txtState, "State required.")

                txtState.Focus()
                txtState.SelectAll()

                Return False

            End If

            ' Any existing row with this name fails, because this form never edits an existing
            ' state.
            If clsDbxStates.GetDataRow(clsDbxStates.ParamStateName(txtState.Text)) IsNot Nothing Then

                SetClearError(txtState, "State already exists.")

                txtState.Focus()
                txtState.SelectAll()

                Return False

            End If

            SetClearError(txtState)

        Catch ex As Exception
            Call ExceptionHandler(ex)
            ValidateForm = False
        End Try

    End Function

    Private Sub btnSaveExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click

        Try

            If ValidateForm() Then

                ' Insert returns the new record's ID, which is kept for the StateID property.
                m_lngStateID = clsDbxStates.Insert(txtState.Text)

                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            End If

        Catch ex As Exception
            Call ExceptionHandler(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called with no message, this clears the error icon on the control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
