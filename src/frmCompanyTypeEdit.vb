Public Class frmCompanyTypeEdit

  Private Sub frmCompanyTypeEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' g_lngCompanyTypeID selects the mode: zero adds a new company type, any other value edits
    ' that one.
    PopulateForm(g_lngCompanyTypeID)
  End Sub

  Private Sub PopulateForm(ByVal lngCompanyTypeID As Long)

    ' For a new record the text box stays empty.
    If lngCompanyTypeID <> 0 Then

      Dim drCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes
      drCompanyTypes = clsDbxCompanyTypes.GetDataRow(lngCompanyTypeID)

      With drCompanyTypes
        txtCompanyType.Text = .CompanyTypeName
      End With
    End If
  End Sub

  ''' <summary>
  ''' Returns False and leaves the error icon on the text box when the name is empty or already
  ''' taken by another record.
  ''' </summary>
  Private Function ValidateForm() As Boolean

    Dim ret As Boolean = True

    Try

      'Company Type - Validations
      If String.IsNullOrEmpty(txtCompanyType.Text) Then
        SetClearError(txtCompanyType, "Please enter a company type.")
        txtCompanyType.Focus()
        txtCompanyType.SelectAll()
        ret = False

      Else
        'Check whether to see if database entry already exists 
        Dim drCompanyTypes As clsDbxCompanyTypes.clsDrxCompanyTypes
        drCompanyTypes = clsDbxCompanyTypes.GetDataRow(clsDbxCompanyTypes.ParamCompanyTypeName(txtCompanyType.Text))

        ' Nothing means no row has this name, so the name is free; a match on the row being
        ' edited is its own name.
        If Not drCompanyTypes Is Nothing AndAlso drCompanyTypes.CompanyTypeID <> g_lngCompanyTypeID Then 'If it does
          SetClearError(txtCompanyType, "An entry with this name already exists.")
          txtCompanyType.Focus()
          txtCompanyType.SelectAll()
          ret = False
        Else
          SetClearError(txtCompanyType)
        End If
      End If

    Catch ex As Exception
      ' A failed lookup counts as invalid, so nothing is saved.
      ExceptionHandler(ex)
      ret = False
    End Try

    Return ret
  End Function

  Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click

    Try
      If ValidateForm() Then

        If g_lngCompanyTypeID = 0 Then
          'Insert a new company type
          clsDatabaseFunctions.CompanyTypeInsert(txtCompanyType.Text, True)
        Else
          'Update an existing company type
          clsDatabaseFunctions.CompanyTypeUpdate(g_lngCompanyTypeID, txtCompanyType.Text)
        End If

        ' Only a passed validation sets OK, which closes the modal dialog; on failure it stays
        ' open showing the error.
        Me.DialogResult = Windows.Forms.DialogResult.OK

      End If

    Catch ex As Exception
      ExceptionHandler(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Leaving out strError passes Nothing, which clears the error icon from the control.
  ''' </summary>
  Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)

    epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
    epError.SetError(cControl, strError)

  End Sub

End Class
