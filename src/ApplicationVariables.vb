Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid

'
' Application Variables Module.
'
Friend Module ApplicationVariables

  ' Request logout actions in effect.
  Public g_blnRequestLogout As Boolean

  ' Application variable keys
  Public g_lngUserID As Long					 ' Logged in user.
   ''' <summary>
   ''' These IDs are module-level and shared by every form, so each stays 0 until assigned and keeps
   ''' the last selection until overwritten.
   ''' </summary>
   Public g_lngSalutationID As Long  ' Selected value for combo box.
  Public g_lngDepartmentID As Long	 ' Selected value for combo box.
  Public g_lngCompanyTypeID As Long	 ' Selected value for combo box.
  Public g_lngPrivilegeID As Long	 ' Selected value for combo box.
  Public g_lngDefaultID As Long		 ' Selected value for combo box.
  Public g_lngAttachmentTypeID As Long	 ' Selected value for combo box.
  Public g_lngAttachmentForiegnID As Long ' Selected value for combo box.
  Public g_lngAttachmentID As Long	 ' Selected attachment ID.

  '  Application configuration key.
  Public g_strConfigurationKey As String

  'Company
  Public g_lngCompanyID As Long
  ''' <summary>
  ''' Nothing until a picture is assigned.
  ''' </summary>
  Public g_abytContactPicture() As Byte 'Contact Picture
  Public g_lngContactID As Long 'Contact ID

  ' Application licensing variables.
  Public g_blnLicRequested As Boolean
  Public g_rRegister As clsLicensing.Register

  ' Quote variable
  Public g_lngQuoteID As Long
  Public g_lngPaymentID As Long
  Public g_lngStageID As Long
  Public g_lngReferralID As Long
  Public g_lngItemID As Long		  ' Selected value for combo box.
  Public g_lngQuoteItemID As Long
  Public g_lngQuoteFollowupID As Long
  Public g_lngSectionID As Long
  Public g_blnCopyQuoteNewRevison As Boolean

  ' Stock item selection type ID.
  Public g_lngItemTypeID As Long

  ' g_strReportFileName, is used to determine which report is to 
  ' be loaded by the frmGenralReport recieving the message
  Public g_strReportFileName As String

  ' Global report variables
  Public g_dStartDate As Date
  ''' <summary>
  ''' Both dates hold the default minimum Date value until a report sets them.
  ''' </summary>
  Public g_dEndDate As Date

  ' Global work variables
  Public g_strPresetDBFilePath As String = "C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\CyrofenQuotationSystem.mdf"
  Public g_strPresetDBLogPath As String = "C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\CyrofenQuotationSystem.ldf"
  ''' <summary>
  ''' Empty by default; the preset paths above are separate fields and are not copied in here.
  ''' </summary>
  Public g_strDBFilePath As String = ""
  Public g_strDBLogPath As String = ""
  Public g_strSavePath As String = "C:\"
  Public g_strEmployeeFirstName As String = ""
  Public g_dblCompletePercent As Double = 0

  ' Edit/Insert mode.
  Public Enum gMode
    ''' <summary>
    ''' Insert is 0, so an unassigned gMode variable reads as Insert.
    ''' </summary>
    Insert = 0
    Edit = 1
  End Enum

End Module
