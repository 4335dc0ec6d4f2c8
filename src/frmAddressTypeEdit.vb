' Collects a new address type name, checks it and inserts it. The save button calls ValidateForm,
' which rejects an empty name or one that GetDataRow already finds, and flags the text box through
' the error provider. Only when the name passes is Insert called and its ID kept, and the caller
' reads it through AddressTypeID once the dialog returns OK.
Imports clsDbxAddressTypes
Imports mdlLogging
Imports System.Data.SqlClient

Public Class frmAddressTypeEdit

#Region " Class Data "

    ''' <summary>
    ''' Stays zero until a save succeeds.
    ''' </summary>
    Private m_lngAddressTypeID As Long

#End Region

#Region " Properties "

    Public ReadOnly Property AddressTypeID() As Long
        Get
            Return m_lngAddressTypeID
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Returns True only for a non-empty name that is not found, and any exception is passed to
    ''' ExceptionHandler and counts as invalid.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        Dim lBoolIsValid As Boolean = True

        Try

            'Require a name
            If String.IsNullOrEmpty(txtAddressType.Text) Then

                SetClearError(txtAddressType, "Please enter an address type.")
                txtAddressType.Focus()
                txtAddressType.SelectAll()
                lBoolIsValid = False

            ElseIf Not GetDataRow(ParamAddressTypeName(txtAddressType.Text)) Is Nothing Then

                ' A row coming back for the typed name means that name is already stored.
                SetClearError(txtAddressType, "An entry with this name already exists.")
                txtAddressType.Focus()
                txtAddressType.SelectAll()
                lBoolIsValid = False

            Else

                ' Giving no message clears an icon left by an earlier failed try.
                SetClearError(txtAddressType)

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

        ' Add the data and close the form
        If ValidateForm() = True Then

            m_lngAddressTypeID = Insert(txtAddressType.Text, True)

            ' Close the form
            Me.DialogResult = DialogResult.OK

        End If

    End Sub

#End Region

#Region " Utility "

    ''' <summary>
    ''' The icon is placed at the control's middle left, and when strError is Nothing the control's
    ''' error is removed.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)

        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)

    End Sub

#End Region

End Class
