' Adds a new suburb by name and hands its ID back to the caller. Saving runs ValidateForm first,
' which rejects a blank name or one for which GetDataRow returns a row, and marks the text box
' with the error provider. On success Insert's result is stored for SuburbID and DialogResult is
' set to OK, which ends the dialog.
Imports clsDbxSuburbs
Imports mdlLogging
Imports System.Data.SqlClient

Public Class frmSuburbEdit

#Region " Class Data "

    ''' <summary>
    ''' Zero until Insert succeeds.
    ''' </summary>
    Private m_lngSuburbID As Long

#End Region

#Region " Properties "

    Public ReadOnly Property SuburbID() As Long
        Get
            Return m_lngSuburbID
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' A name made only of spaces is not empty here, so it goes on to the duplicate lookup.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        Dim lBoolIsValid As Boolean = True

        Try

            'Require a name
            If String.IsNullOrEmpty(txtSuburb.Text) Then

                SetClearError(txtSuburb, "Suburb required.")
                txtSuburb.Focus()
                txtSuburb.SelectAll()
                lBoolIsValid = False

            ElseIf Not GetDataRow(ParamSuburbName(txtSuburb.Text)) Is Nothing Then

                ' Reached when a row already exists for this name.
                SetClearError(txtSuburb, "Suburb already exists.")
                txtSuburb.Focus()
                txtSuburb.SelectAll()
                lBoolIsValid = False

            Else

                ' Clears any earlier error on the box.
                SetClearError(txtSuburb)

            End If

        Catch ex As Exception
            ExceptionHandler(ex)
            lBoolIsValid = False
        End Try

        Return lBoolIsValid

    End Function

#End Region

#Region " Methods "

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                      Handles btnSaveExit.Click

        ' Any exception from validation or Insert is handed to ExceptionHandler, and the form
        ' stays open.
        Try

            ' Add the data and close the form
            If ValidateForm() = True Then

                m_lngSuburbID = Insert(txtSuburb.Text)

                Me.DialogResult = DialogResult.OK

            End If

        Catch ex As Exception
            ExceptionHandler(ex)
        End Try

    End Sub

#End Region

#Region " Utility "

    ''' <summary>
    ''' A Nothing message removes the control's error, and any other message shows the icon at
    ''' middle left.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

#End Region

End Class
