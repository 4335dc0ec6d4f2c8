#Region " Imports "
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Office.Interop
Imports Cyrofen.Quote.Library
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmQuoteAddEdit
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnDeleteRevision As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnUseThisRevision As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' Friend rather than Private, so any class in the same assembly can reach these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Panel1 As Panel

#Region " Private Variables "
    'Copy an existing quote default to false added so we can load an existing opportunity &create it as a quote
    'Copy an existing quote default to false add so we can load an existing opportunity &create it as a quote without the items
    'This is a new revision of a quote

    'Storage for outlook variables
    Private m_objOutlookApp As Outlook.Application

    'Zip File Email Attachments
    Private m_miEmail As Outlook.MailItem
#End Region

#Region "Form Level Variables"
    'Storage for current default tax percentage
    Private m_dblTaxPercentage As Double
    'Store hte path of the Final copy of the quote
    Private m_strReportPDFPath As String
    'Populated list of sections for this quote
    'Shows current view section index
    'if this is a new revision then store the original quote number
    'Revision Number default to 0
    'True if the data on the form has changed
#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally so MyBase.Dispose always runs, even when disposing the component container
        ' throws. Without it the base form's own resources would be left undisposed.
        Try
            ' Contained components are released only when disposing is True, meaning an explicit
            ' Dispose call. On the finalizer path (False) other managed objects may already be
            ' finalized and must not be touched. The Nothing check covers a form whose container
            ' was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Stays last so the base form is torn down after its contained components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
