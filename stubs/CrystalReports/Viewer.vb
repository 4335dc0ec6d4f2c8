' Stand-in for Crystal Reports' WinForms viewer (CrystalDecisions.Windows.Forms.CrystalReportViewer),
' written from the program's callers: a control that shows its ReportSource's rendered report (the report's
' name, then each table of its DataSet with its rows' values) in a read-only text view.
Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Control

        Private ReadOnly m_tbReport As New TextBox
        Private m_objReportSource As Object

        Public Sub New()
            m_tbReport.Multiline = True
            m_tbReport.ReadOnly = True
            m_tbReport.WordWrap = False
            m_tbReport.ScrollBars = ScrollBars.Both
            m_tbReport.BackColor = SystemColors.Window
            m_tbReport.Font = New Font(FontFamily.GenericMonospace, 9.0F)
            m_tbReport.Dock = DockStyle.Fill
            Controls.Add(m_tbReport)
        End Sub

        ''' <summary>The report shown: a ReportDocument (anything else shows nothing).</summary>
        Public Property ReportSource As Object
            Get
                Return m_objReportSource
            End Get
            Set(value As Object)
                m_objReportSource = value
                ShowReport()
            End Set
        End Property

        ''' <summary>The view shown (the stand-in has one); -1 until a report is shown.</summary>
        Public Property ActiveViewIndex As Integer = -1

        Public Property BorderStyle As BorderStyle
            Get
                Return m_tbReport.BorderStyle
            End Get
            Set(value As BorderStyle)
                m_tbReport.BorderStyle = value
            End Set
        End Property

        ''' <summary>A record selection formula; only the empty one (all records) is supported.</summary>
        Public Property SelectionFormula As String = ""

        ''' <summary>A view-time selection formula; only the empty one (all records) is supported.</summary>
        Public Property ViewTimeSelectionFormula As String = ""

        ''' <summary>The report text as shown.</summary>
        Public ReadOnly Property ReportText As String
            Get
                Return m_tbReport.Text
            End Get
        End Property

        ''' <summary>Renders the report again from its current data.</summary>
        Public Overrides Sub Refresh()
            ShowReport()
            MyBase.Refresh()
        End Sub

        Private Sub ShowReport()
            Dim rdReport As ReportDocument = TryCast(m_objReportSource, ReportDocument)
            If rdReport Is Nothing OrElse Not rdReport.IsLoaded Then
                m_tbReport.Text = ""
                ActiveViewIndex = -1
            Else
                m_tbReport.Text = String.Join(Environment.NewLine, rdReport.RenderLines())
                ActiveViewIndex = 0
            End If
        End Sub

    End Class

End Namespace
