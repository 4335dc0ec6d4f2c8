''' <summary>
''' Lets the user create or rename an item type, using the shared g_lngItemTypeID to choose between
''' the two modes, where zero means a new record. On load, an existing ID fills the name box from
''' the item type's data row. Saving first validates the name. The name must not be empty, and no
''' other item type may already use it, with an ID differing from the one being edited. A valid save
''' then inserts or updates the record, and an insert stores the new ID back into g_lngItemTypeID.
''' The form ends with an OK result. Validation messages appear as error-provider icons beside the
''' text box.
''' </summary>
Public Class frmItemTypeEdit

	Private Sub frmItemTypeEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		PopulateForm(g_lngItemTypeID)
	End Sub
	Private Sub PopulateForm(ByVal lngItemTypeID As Long)
		If lngItemTypeID <> 0 Then
			Dim drItemType As clsDbqItemType.clsDrqItemType = clsDbqItemType.GetDataRow(lngItemTypeID)
			With Me
				.txtItemTypeName.Text = drItemType.ItemTypeName
			End With
		End If
	End Sub
	Private Function ValidateForm() As Boolean
		ValidateForm = True

		Try


			If String.IsNullOrEmpty(txtItemTypeName.Text) Then
				SetClearError(Me.txtItemTypeName, "Item type required.")
				txtItemTypeName.Focus()
				txtItemTypeName.SelectAll()
				ValidateForm = False
			Else
				SetClearError(Me.txtItemTypeName, Nothing)
			End If
			Dim drItemType As clsDbqItemType.clsDrqItemType = clsDbqItemType.GetDataRow(clsDbqItemType.ParamItemTypeName(txtItemTypeName.Text))
			If Not drItemType Is Nothing AndAlso (drItemType.ItemTypeID <> g_lngItemTypeID) Then
				SetClearError(Me.txtItemTypeName, "Duplicate entry.")
				txtItemTypeName.Focus()
				txtItemTypeName.SelectAll()
				ValidateForm = False
			ElseIf ValidateForm Then
				SetClearError(Me.txtItemTypeName, Nothing)
			End If
		Catch ex As Exception
			ExceptionHandler(ex)
			ValidateForm = False
		End Try
		
	End Function

	Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
		Try
			If ValidateForm() Then
				If g_lngItemTypeID = 0 Then
					g_lngItemTypeID = clsDbqItemType.Insert(txtItemTypeName.Text)
				Else
					clsDbqItemType.Update(g_lngItemTypeID, _
										  txtItemTypeName.Text)
				End If
				Me.DialogResult = DialogResult.OK
			End If
		Catch ex As Exception
			ExceptionHandler(ex)
		End Try
	End Sub
	''' <summary>
	''' Displays an error icon next to a specified control along with an error message.  If an empty string is passed, the error icon is removed.
	''' </summary>
	''' <param name="cControl"></param>
	''' <param name="strError"></param>
	''' <remarks></remarks>
	Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
		epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
		epError.SetError(cControl, strError)
	End Sub
End Class
