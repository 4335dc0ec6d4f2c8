''' <summary>
''' Lets the user add or edit one postcode, with PostcodeID choosing the mode. The caller sets it to
''' an existing ID before showing the form to edit, or leaves it 0 to add. On load, a non-zero ID
''' fills txtPostcode from clsDbxPostcodes. Save/Exit validates, then either inserts (keeping the
''' new ID) or updates, and closes with OK. The duplicate check ignores the record being edited, so
''' an unchanged postcode can be saved again.
''' </summary>
Public Class frmPostcodeEdit

    ''' <summary>
    ''' 0 means a new record. After a successful insert it holds the new row's ID for the caller.
    ''' </summary>
    Private m_lngPostcodeID As Long

    Public Property PostcodeID() As Long
        Get
            Return m_lngPostcodeID
        End Get
        Set(ByVal value As Long)
            m_lngPostcodeID = value
        End Set
    End Property


    ''' <summary>
    ''' Form load
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub frmPostcodeEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateData()
    End Sub

    ''' <summary>
    ''' Read the PostcodeID and populate data if necessary
    ''' </summary>
    Private Sub PopulateData()
        Dim objData As clsDbxPostcodes.clsDrxPostcodes

        ' If a non-zero ID has no matching row, the box is left empty. Saving will still take the
        ' update path for that ID.
        If m_lngPostcodeID <> 0 Then
            objData = clsDbxPostcodes.GetDataRow(m_lngPostcodeID)
            If Not objData Is Nothing Then txtPostcode.Text = objData.PostcodeNumber
        End If
    End Sub

    ''' <summary>
    ''' Validate the form 
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function ValidateForm() As Boolean
        Dim objData As clsDbxPostcodes.clsDrxPostcodes
        Dim blnSuccess As Boolean

        blnSuccess = True
        Try
            If String.IsNullOrEmpty(txtPostcode.Text) Then
                SetClearError(txtPostcode, "Postcode required.")
                txtPostcode.Focus()
                txtPostcode.SelectAll()
                blnSuccess = False
            Else
                objData = clsDbxPostcodes.GetDataRow(clsDbxPostcodes.ParamPostcodeNumber(txtPostcode.Text))
                ' The record's own ID is excluded from the duplicate check. For example, editing
                ' ID 5 passes if the found row is 5 but fails if it is 7. When adding, the ID is
                ' 0, so a match on any row with a non-zero ID fails.
                If Not objData Is Nothing _
                        AndAlso objData.PostcodeID <> m_lngPostcodeID Then
                    SetClearError(txtPostcode, "Postcode already exists.")
                    txtPostcode.Focus()
                    txtPostcode.SelectAll()
                    blnSuccess = False
                Else
                    SetClearError(txtPostcode)
                End If
            End If
        Catch ex As Exception
            ' An exception counts as invalid, so no insert or update runs.
            ExceptionHandler(ex)
            blnSuccess = False
        End Try
        Return blnSuccess
    End Function

    ''' <summary>
    ''' Save/Exit click - save data then exit
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                ' The ID alone decides between insert and update.
                If m_lngPostcodeID = 0 Then
                    'insert new record
                    m_lngPostcodeID = clsDbxPostcodes.Insert(txtPostcode.Text)
                Else
                    'update existing record
                    clsDbxPostcodes.Update(m_lngPostcodeID, txtPostcode.Text)
                End If
                ' Closes the modal form. The caller can then read PostcodeID.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets/Clears the error provider icon and error message
    ''' </summary>
    ''' <param name="cControl">Control</param>
    ''' <param name="strError">String</param>
    Private Sub SetClearError(ByVal cControl As System.Windows.Forms.Control, Optional ByVal strError As String = Nothing)
        ' Passing Nothing for strError clears the icon and message.
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub

End Class
