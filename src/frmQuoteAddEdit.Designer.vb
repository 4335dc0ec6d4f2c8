Partial Class frmQuoteAddEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteItemID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ItemCode")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteItemQty")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteItemDescription")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteItemPrice")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteItemTotalPrice")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ItemID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteID")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QuoteSectionID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeadTimeDescription")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WarrantyDescription")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LeadTimeID")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Tax Amount")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TradingNameCode", 0)
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TradingNameDescription", 1)
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactFirstName", 0)
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactLastName", 1)
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyCode", 0)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CompanyName", 1)
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand5 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactFirstName", 0)
        Dim UltraGridColumn21 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactLastName", 1)
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn22 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReferralID", 0)
        Dim UltraGridColumn23 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReferralDescription", 1)
        Dim UltraGridColumn24 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReferralIsActive", 2)
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DateButton2 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim DateButton3 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn25 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PaymentDescription", 0)
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand8 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim UltraGridColumn26 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StageID", 0)
        Dim UltraGridColumn27 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StageDescription", 1)
        Dim UltraGridColumn28 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StageIsActive", 2)
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuoteAddEdit))
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tecHeader = New TextEditorControl()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkHideQuoteItemPrice = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSubTotal = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSectionCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnPrevSection = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSectionDesc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnEditSection = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteSection = New Infragistics.Win.Misc.UltraButton()
        Me.btnNextSection = New Infragistics.Win.Misc.UltraButton()
        Me.btnAddSection = New Infragistics.Win.Misc.UltraButton()
        Me.lblSectionStatus = New System.Windows.Forms.Label()
        Me.dgItems = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgFollowup = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnPreviewRevision = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteRevision = New Infragistics.Win.Misc.UltraButton()
        Me.btnUseThisRevision = New Infragistics.Win.Misc.UltraButton()
        Me.dgRevision = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboTradingName = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtEmployeeLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCustomerLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFax = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPhone = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboCustomerFirstName = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnCustomer = New Infragistics.Win.Misc.UltraButton()
        Me.cboCustomer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboEmployeeFirstName = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboQuoteDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtRevision = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtQuoteNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboReferral = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tabQuote = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.sStatus = New ucStatus()
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.tbSuccessPercentage = New Infragistics.Win.UltraWinEditors.UltraTrackBar()
        Me.lblEstConversionRateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.cboActConversionDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.lblActConversionDateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.cboEstConversionDate = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo()
        Me.lblEstConversionDateLabel = New Infragistics.Win.Misc.UltraLabel()
        Me.btnStage = New Infragistics.Win.Misc.UltraButton()
        Me.btnReferral = New Infragistics.Win.Misc.UltraButton()
        Me.btnPayment = New Infragistics.Win.Misc.UltraButton()
        Me.chkQuoteIsVerbal = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtGST = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProfIndemnity = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtQuoteDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCurrencyVariation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboPayment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLostTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.cboStage = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEstimatedValue = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtFreight = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.uebQuote = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.epError = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.uspItems = New UgSelectionPreserve(Me.components)
        Me.uspFollowup = New UgSelectionPreserve(Me.components)
        Me.uspRevision = New UgSelectionPreserve(Me.components)
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.txtSectionCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSectionDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.dgFollowup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.dgRevision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cboTradingName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmployeeLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustomerLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCustomerFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEmployeeFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboQuoteDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRevision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuoteNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboReferral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.tabQuote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabQuote.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.tbSuccessPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboActConversionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEstConversionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuoteIsVerbal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfIndemnity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuoteDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurrencyVariation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLostTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEstimatedValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFreight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uebQuote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.tecHeader)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 341)
        '
        'tecHeader
        '
        Me.tecHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tecHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tecHeader.EnableTemplates = True
        Me.tecHeader.Location = New System.Drawing.Point(0, 0)
        Me.tecHeader.Name = "tecHeader"
        Me.tecHeader.Size = New System.Drawing.Size(882, 341)
        Me.tecHeader.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.chkHideQuoteItemPrice)
        Me.UltraTabPageControl1.Controls.Add(Me.Label4)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSubTotal)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.Label3)
        Me.UltraTabPageControl1.Controls.Add(Me.txtSectionCode)
        Me.UltraTabPageControl1.Controls.Add(Me.btnPrevSection)
        Me.UltraTabPageControl1.Controls.Add(Me.Label2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtSectionDesc)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEditSection)
        Me.UltraTabPageControl1.Controls.Add(Me.btnDeleteSection)
        Me.UltraTabPageControl1.Controls.Add(Me.btnNextSection)
        Me.UltraTabPageControl1.Controls.Add(Me.btnAddSection)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSectionStatus)
        Me.UltraTabPageControl1.Controls.Add(Me.dgItems)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(882, 341)
        '
        'chkHideQuoteItemPrice
        '
        Me.chkHideQuoteItemPrice.AutoSize = True
        Me.chkHideQuoteItemPrice.Location = New System.Drawing.Point(289, 317)
        Me.chkHideQuoteItemPrice.Name = "chkHideQuoteItemPrice"
        Me.chkHideQuoteItemPrice.Size = New System.Drawing.Size(171, 17)
        Me.chkHideQuoteItemPrice.TabIndex = 14
        Me.chkHideQuoteItemPrice.Text = "Hide Item Price for this Section"
        Me.chkHideQuoteItemPrice.UseVisualStyleBackColor = True
        Me.chkHideQuoteItemPrice.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(702, 326)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "(excl. GST)"
        '
        'lblSubTotal
        '
        Me.lblSubTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSubTotal.AutoSize = True
        Me.lblSubTotal.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTotal.ForeColor = System.Drawing.Color.Red
        Me.lblSubTotal.Location = New System.Drawing.Point(788, 312)
        Me.lblSubTotal.Name = "lblSubTotal"
        Me.lblSubTotal.Size = New System.Drawing.Size(36, 16)
        Me.lblSubTotal.TabIndex = 12
        Me.lblSubTotal.Text = "0.00"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(700, 312)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Sub Total: $"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Section Code:"
        '
        'txtSectionCode
        '
        Me.txtSectionCode.Location = New System.Drawing.Point(81, 3)
        Me.txtSectionCode.Name = "txtSectionCode"
        Me.txtSectionCode.ReadOnly = True
        Me.txtSectionCode.Size = New System.Drawing.Size(134, 21)
        Me.txtSectionCode.TabIndex = 1
        Me.txtSectionCode.Text = "Code"
        '
        'btnPrevSection
        '
        Me.btnPrevSection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrevSection.Location = New System.Drawing.Point(110, 315)
        Me.btnPrevSection.Name = "btnPrevSection"
        Me.btnPrevSection.Size = New System.Drawing.Size(78, 22)
        Me.btnPrevSection.TabIndex = 6
        Me.btnPrevSection.TabStop = False
        Me.btnPrevSection.Text = "Prev Section"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(232, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name:"
        '
        'txtSectionDesc
        '
        Me.txtSectionDesc.Location = New System.Drawing.Point(273, 3)
        Me.txtSectionDesc.Name = "txtSectionDesc"
        Me.txtSectionDesc.ReadOnly = True
        Me.txtSectionDesc.Size = New System.Drawing.Size(262, 21)
        Me.txtSectionDesc.TabIndex = 3
        '
        'btnEditSection
        '
        Me.btnEditSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditSection.Location = New System.Drawing.Point(645, 3)
        Me.btnEditSection.Name = "btnEditSection"
        Me.btnEditSection.Size = New System.Drawing.Size(98, 22)
        Me.btnEditSection.TabIndex = 9
        Me.btnEditSection.TabStop = False
        Me.btnEditSection.Text = "Edit Section"
        '
        'btnDeleteSection
        '
        Me.btnDeleteSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteSection.Location = New System.Drawing.Point(749, 3)
        Me.btnDeleteSection.Name = "btnDeleteSection"
        Me.btnDeleteSection.Size = New System.Drawing.Size(98, 22)
        Me.btnDeleteSection.TabIndex = 10
        Me.btnDeleteSection.TabStop = False
        Me.btnDeleteSection.Text = "Delete Section"
        '
        'btnNextSection
        '
        Me.btnNextSection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNextSection.Location = New System.Drawing.Point(191, 315)
        Me.btnNextSection.Name = "btnNextSection"
        Me.btnNextSection.Size = New System.Drawing.Size(78, 22)
        Me.btnNextSection.TabIndex = 7
        Me.btnNextSection.TabStop = False
        Me.btnNextSection.Text = "Next Section"
        '
        'btnAddSection
        '
        Me.btnAddSection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddSection.Location = New System.Drawing.Point(541, 3)
        Me.btnAddSection.Name = "btnAddSection"
        Me.btnAddSection.Size = New System.Drawing.Size(98, 22)
        Me.btnAddSection.TabIndex = 8
        Me.btnAddSection.TabStop = False
        Me.btnAddSection.Text = "Add Section"
        '
        'lblSectionStatus
        '
        Me.lblSectionStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSectionStatus.AutoSize = True
        Me.lblSectionStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblSectionStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionStatus.ForeColor = System.Drawing.Color.Red
        Me.lblSectionStatus.Location = New System.Drawing.Point(3, 318)
        Me.lblSectionStatus.Name = "lblSectionStatus"
        Me.lblSectionStatus.Size = New System.Drawing.Size(101, 16)
        Me.lblSectionStatus.TabIndex = 5
        Me.lblSectionStatus.Text = "Section 1 of 1"
        '
        'dgItems
        '
        Me.dgItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgItems.DisplayLayout.Appearance = Appearance1
        Me.dgItems.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Editor = Nothing
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.Width = 79
        UltraGridColumn2.Header.Caption = "Item No"
        UltraGridColumn2.Header.Editor = Nothing
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 82
        UltraGridColumn3.Header.Caption = "QTY"
        UltraGridColumn3.Header.Editor = Nothing
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Width = 43
        UltraGridColumn4.Header.Caption = "Description"
        UltraGridColumn4.Header.Editor = Nothing
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 259
        Appearance2.TextHAlignAsString = "Right"
        UltraGridColumn5.CellAppearance = Appearance2
        UltraGridColumn5.Format = "c"
        UltraGridColumn5.Header.Caption = "Unit Price"
        UltraGridColumn5.Header.Editor = Nothing
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 61
        Appearance3.TextHAlignAsString = "Right"
        UltraGridColumn6.CellAppearance = Appearance3
        UltraGridColumn6.Format = "c"
        UltraGridColumn6.Header.Caption = "Total Price"
        UltraGridColumn6.Header.Editor = Nothing
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Width = 79
        UltraGridColumn7.Header.Editor = Nothing
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn7.Width = 58
        UltraGridColumn8.Header.Editor = Nothing
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn8.Width = 62
        UltraGridColumn9.Header.Editor = Nothing
        UltraGridColumn9.Header.VisiblePosition = 10
        UltraGridColumn9.Hidden = True
        UltraGridColumn9.Width = 86
        UltraGridColumn10.Header.Caption = "Est. Lead Time"
        UltraGridColumn10.Header.Editor = Nothing
        UltraGridColumn10.Header.VisiblePosition = 7
        UltraGridColumn10.Width = 123
        UltraGridColumn11.Header.Caption = "Warranty"
        UltraGridColumn11.Header.Editor = Nothing
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.Width = 119
        UltraGridColumn12.Header.Editor = Nothing
        UltraGridColumn12.Header.VisiblePosition = 12
        UltraGridColumn12.Hidden = True
        UltraGridColumn12.Width = 78
        Appearance4.TextHAlignAsString = "Right"
        UltraGridColumn13.CellAppearance = Appearance4
        UltraGridColumn13.Format = "c"
        UltraGridColumn13.Header.Editor = Nothing
        UltraGridColumn13.Header.VisiblePosition = 11
        UltraGridColumn13.Width = 73
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13})
        Me.dgItems.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgItems.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgItems.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.dgItems.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgItems.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.dgItems.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgItems.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.dgItems.DisplayLayout.MaxColScrollRegions = 1
        Me.dgItems.DisplayLayout.MaxRowScrollRegions = 1
        Me.dgItems.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgItems.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgItems.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.dgItems.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgItems.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgItems.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgItems.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgItems.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.dgItems.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgItems.DisplayLayout.Override.CellAppearance = Appearance11
        Me.dgItems.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgItems.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.dgItems.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Left"
        Me.dgItems.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.dgItems.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgItems.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.dgItems.DisplayLayout.Override.RowAppearance = Appearance14
        Me.dgItems.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.dgItems.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgItems.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.dgItems.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgItems.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgItems.Location = New System.Drawing.Point(2, 28)
        Me.dgItems.Name = "dgItems"
        Me.dgItems.Size = New System.Drawing.Size(877, 282)
        Me.dgItems.TabIndex = 4
        Me.dgItems.Text = "UltraGrid1"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.dgFollowup)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(882, 341)
        '
        'dgFollowup
        '
        Me.dgFollowup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgFollowup.DisplayLayout.Appearance = Appearance16
        Me.dgFollowup.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgFollowup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgFollowup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.dgFollowup.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgFollowup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.dgFollowup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgFollowup.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.dgFollowup.DisplayLayout.MaxColScrollRegions = 1
        Me.dgFollowup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFollowup.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgFollowup.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.dgFollowup.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgFollowup.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgFollowup.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgFollowup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgFollowup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.dgFollowup.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgFollowup.DisplayLayout.Override.CellAppearance = Appearance23
        Me.dgFollowup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgFollowup.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.dgFollowup.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.dgFollowup.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.dgFollowup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgFollowup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.dgFollowup.DisplayLayout.Override.RowAppearance = Appearance26
        Me.dgFollowup.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.dgFollowup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgFollowup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.dgFollowup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgFollowup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgFollowup.Location = New System.Drawing.Point(3, 3)
        Me.dgFollowup.Name = "dgFollowup"
        Me.dgFollowup.Size = New System.Drawing.Size(877, 335)
        Me.dgFollowup.TabIndex = 0
        Me.dgFollowup.Text = "dgFollowup"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.btnPreviewRevision)
        Me.UltraTabPageControl4.Controls.Add(Me.btnDeleteRevision)
        Me.UltraTabPageControl4.Controls.Add(Me.btnUseThisRevision)
        Me.UltraTabPageControl4.Controls.Add(Me.dgRevision)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(882, 341)
        '
        'btnPreviewRevision
        '
        Me.btnPreviewRevision.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviewRevision.Location = New System.Drawing.Point(620, 315)
        Me.btnPreviewRevision.Name = "btnPreviewRevision"
        Me.btnPreviewRevision.Size = New System.Drawing.Size(127, 22)
        Me.btnPreviewRevision.TabIndex = 12
        Me.btnPreviewRevision.TabStop = False
        Me.btnPreviewRevision.Text = "Preview Revision"
        '
        'btnDeleteRevision
        '
        Me.btnDeleteRevision.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteRevision.Location = New System.Drawing.Point(752, 315)
        Me.btnDeleteRevision.Name = "btnDeleteRevision"
        Me.btnDeleteRevision.Size = New System.Drawing.Size(127, 22)
        Me.btnDeleteRevision.TabIndex = 13
        Me.btnDeleteRevision.TabStop = False
        Me.btnDeleteRevision.Text = "Delete Revision"
        '
        'btnUseThisRevision
        '
        Me.btnUseThisRevision.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUseThisRevision.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseThisRevision.Location = New System.Drawing.Point(487, 315)
        Me.btnUseThisRevision.Name = "btnUseThisRevision"
        Me.btnUseThisRevision.Size = New System.Drawing.Size(127, 22)
        Me.btnUseThisRevision.TabIndex = 11
        Me.btnUseThisRevision.TabStop = False
        Me.btnUseThisRevision.Text = "Use This Revision"
        '
        'dgRevision
        '
        Me.dgRevision.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgRevision.DisplayLayout.Appearance = Appearance28
        Me.dgRevision.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.dgRevision.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgRevision.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.dgRevision.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgRevision.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.dgRevision.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgRevision.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.dgRevision.DisplayLayout.MaxColScrollRegions = 1
        Me.dgRevision.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgRevision.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgRevision.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.dgRevision.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgRevision.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgRevision.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgRevision.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgRevision.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.dgRevision.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgRevision.DisplayLayout.Override.CellAppearance = Appearance35
        Me.dgRevision.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgRevision.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.dgRevision.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.dgRevision.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.dgRevision.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgRevision.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.dgRevision.DisplayLayout.Override.RowAppearance = Appearance38
        Me.dgRevision.DisplayLayout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.None
        Me.dgRevision.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgRevision.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.dgRevision.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgRevision.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.dgRevision.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgRevision.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgRevision.Location = New System.Drawing.Point(3, 3)
        Me.dgRevision.Name = "dgRevision"
        Me.dgRevision.Size = New System.Drawing.Size(877, 306)
        Me.dgRevision.TabIndex = 1
        Me.dgRevision.Text = "dgRevision"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.Controls.Add(Me.Panel1)
        Me.UltraGroupBox1.Controls.Add(Me.cboTradingName)
        Me.UltraGroupBox1.Controls.Add(Me.txtEmployeeLastName)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel12)
        Me.UltraGroupBox1.Controls.Add(Me.txtCustomerLastName)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox1.Controls.Add(Me.txtFax)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox1.Controls.Add(Me.txtPhone)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Controls.Add(Me.cboCustomerFirstName)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel6)
        Me.UltraGroupBox1.Controls.Add(Me.btnCustomer)
        Me.UltraGroupBox1.Controls.Add(Me.cboCustomer)
        Me.UltraGroupBox1.Controls.Add(Me.cboEmployeeFirstName)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel15)
        Me.UltraGroupBox1.Controls.Add(Me.txtEmail)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel10)
        Me.UltraGroupBox1.Controls.Add(Me.cboQuoteDate)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel5)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel4)
        Me.UltraGroupBox1.Controls.Add(Me.txtRevision)
        Me.UltraGroupBox1.Controls.Add(Me.txtQuoteNo)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel11)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel3)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel2)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(897, 155)
        Me.UltraGroupBox1.TabIndex = 0
        Me.UltraGroupBox1.Text = "Quote"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Location = New System.Drawing.Point(10, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(879, 1)
        Me.Panel1.TabIndex = 23
        '
        'cboTradingName
        '
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboTradingName.DisplayLayout.Appearance = Appearance40
        UltraGridColumn14.Header.Caption = "Code"
        UltraGridColumn14.Header.Editor = Nothing
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn15.Header.Caption = "Name"
        UltraGridColumn15.Header.Editor = Nothing
        UltraGridColumn15.Header.VisiblePosition = 1
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn14, UltraGridColumn15})
        Me.cboTradingName.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cboTradingName.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboTradingName.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cboTradingName.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboTradingName.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.cboTradingName.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboTradingName.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.cboTradingName.DisplayLayout.MaxColScrollRegions = 1
        Me.cboTradingName.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboTradingName.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboTradingName.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboTradingName.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.cboTradingName.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboTradingName.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.cboTradingName.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboTradingName.DisplayLayout.Override.CellAppearance = Appearance47
        Me.cboTradingName.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboTradingName.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.cboTradingName.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.cboTradingName.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.cboTradingName.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboTradingName.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.cboTradingName.DisplayLayout.Override.RowAppearance = Appearance50
        Me.cboTradingName.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboTradingName.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.cboTradingName.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboTradingName.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboTradingName.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboTradingName.Location = New System.Drawing.Point(95, 18)
        Me.cboTradingName.Name = "cboTradingName"
        Me.cboTradingName.Size = New System.Drawing.Size(182, 22)
        Me.cboTradingName.TabIndex = 1
        '
        'txtEmployeeLastName
        '
        Me.txtEmployeeLastName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmployeeLastName.Location = New System.Drawing.Point(707, 18)
        Me.txtEmployeeLastName.Name = "txtEmployeeLastName"
        Me.txtEmployeeLastName.ReadOnly = True
        Me.txtEmployeeLastName.Size = New System.Drawing.Size(184, 21)
        Me.txtEmployeeLastName.TabIndex = 5
        Me.txtEmployeeLastName.TabStop = False
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(611, 22)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(67, 23)
        Me.UltraLabel12.TabIndex = 4
        Me.UltraLabel12.Text = "Last Name :"
        '
        'txtCustomerLastName
        '
        Me.txtCustomerLastName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCustomerLastName.Location = New System.Drawing.Point(707, 94)
        Me.txtCustomerLastName.Name = "txtCustomerLastName"
        Me.txtCustomerLastName.ReadOnly = True
        Me.txtCustomerLastName.Size = New System.Drawing.Size(184, 21)
        Me.txtCustomerLastName.TabIndex = 16
        Me.txtCustomerLastName.TabStop = False
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(611, 98)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(67, 23)
        Me.UltraLabel8.TabIndex = 15
        Me.UltraLabel8.Text = "Last Name :"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(389, 123)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.ReadOnly = True
        Me.txtFax.Size = New System.Drawing.Size(200, 21)
        Me.txtFax.TabIndex = 20
        Me.txtFax.TabStop = False
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Location = New System.Drawing.Point(319, 127)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(42, 23)
        Me.UltraLabel7.TabIndex = 19
        Me.UltraLabel7.Text = "Fax :"
        '
        'txtPhone
        '
        Me.txtPhone.Location = New System.Drawing.Point(95, 123)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.ReadOnly = True
        Me.txtPhone.Size = New System.Drawing.Size(182, 21)
        Me.txtPhone.TabIndex = 18
        Me.txtPhone.TabStop = False
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(10, 127)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(54, 23)
        Me.UltraLabel1.TabIndex = 17
        Me.UltraLabel1.Text = "Phone :"
        '
        'cboCustomerFirstName
        '
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCustomerFirstName.DisplayLayout.Appearance = Appearance52
        UltraGridColumn16.Header.Caption = "First Name"
        UltraGridColumn16.Header.Editor = Nothing
        UltraGridColumn16.Header.VisiblePosition = 0
        UltraGridColumn17.Header.Caption = "Last Name"
        UltraGridColumn17.Header.Editor = Nothing
        UltraGridColumn17.Header.VisiblePosition = 1
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn16, UltraGridColumn17})
        Me.cboCustomerFirstName.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Me.cboCustomerFirstName.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCustomerFirstName.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance53.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCustomerFirstName.DisplayLayout.GroupByBox.Appearance = Appearance53
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCustomerFirstName.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance54
        Me.cboCustomerFirstName.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance55.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance55.BackColor2 = System.Drawing.SystemColors.Control
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCustomerFirstName.DisplayLayout.GroupByBox.PromptAppearance = Appearance55
        Me.cboCustomerFirstName.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCustomerFirstName.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboCustomerFirstName.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCustomerFirstName.DisplayLayout.Override.ActiveCellAppearance = Appearance56
        Appearance57.BackColor = System.Drawing.SystemColors.Highlight
        Appearance57.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCustomerFirstName.DisplayLayout.Override.ActiveRowAppearance = Appearance57
        Me.cboCustomerFirstName.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCustomerFirstName.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Me.cboCustomerFirstName.DisplayLayout.Override.CardAreaAppearance = Appearance58
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCustomerFirstName.DisplayLayout.Override.CellAppearance = Appearance59
        Me.cboCustomerFirstName.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCustomerFirstName.DisplayLayout.Override.CellPadding = 0
        Appearance60.BackColor = System.Drawing.SystemColors.Control
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCustomerFirstName.DisplayLayout.Override.GroupByRowAppearance = Appearance60
        Appearance61.TextHAlignAsString = "Left"
        Me.cboCustomerFirstName.DisplayLayout.Override.HeaderAppearance = Appearance61
        Me.cboCustomerFirstName.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCustomerFirstName.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Me.cboCustomerFirstName.DisplayLayout.Override.RowAppearance = Appearance62
        Me.cboCustomerFirstName.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCustomerFirstName.DisplayLayout.Override.TemplateAddRowAppearance = Appearance63
        Me.cboCustomerFirstName.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCustomerFirstName.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCustomerFirstName.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCustomerFirstName.Location = New System.Drawing.Point(389, 94)
        Me.cboCustomerFirstName.Name = "cboCustomerFirstName"
        Me.cboCustomerFirstName.Size = New System.Drawing.Size(200, 22)
        Me.cboCustomerFirstName.TabIndex = 14
        '
        'UltraLabel6
        '
        Appearance64.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel6.Appearance = Appearance64
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(319, 98)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(69, 23)
        Me.UltraLabel6.TabIndex = 13
        Me.UltraLabel6.Text = "To :"
        '
        'btnCustomer
        '
        Me.btnCustomer.Location = New System.Drawing.Point(278, 94)
        Me.btnCustomer.Name = "btnCustomer"
        Me.btnCustomer.Size = New System.Drawing.Size(24, 22)
        Me.btnCustomer.TabIndex = 12
        Me.btnCustomer.TabStop = False
        Me.btnCustomer.Text = "..."
        '
        'cboCustomer
        '
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboCustomer.DisplayLayout.Appearance = Appearance65
        UltraGridColumn18.Header.Caption = "Code"
        UltraGridColumn18.Header.Editor = Nothing
        UltraGridColumn18.Header.VisiblePosition = 0
        UltraGridColumn19.Header.Caption = "Name"
        UltraGridColumn19.Header.Editor = Nothing
        UltraGridColumn19.Header.VisiblePosition = 1
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn18, UltraGridColumn19})
        Me.cboCustomer.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.cboCustomer.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboCustomer.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance66.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance66.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance66.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCustomer.DisplayLayout.GroupByBox.Appearance = Appearance66
        Appearance67.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCustomer.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance67
        Me.cboCustomer.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance68.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance68.BackColor2 = System.Drawing.SystemColors.Control
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance68.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboCustomer.DisplayLayout.GroupByBox.PromptAppearance = Appearance68
        Me.cboCustomer.DisplayLayout.MaxColScrollRegions = 1
        Me.cboCustomer.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboCustomer.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboCustomer.DisplayLayout.Override.ActiveCellAppearance = Appearance69
        Appearance70.BackColor = System.Drawing.SystemColors.Highlight
        Appearance70.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboCustomer.DisplayLayout.Override.ActiveRowAppearance = Appearance70
        Me.cboCustomer.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboCustomer.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Me.cboCustomer.DisplayLayout.Override.CardAreaAppearance = Appearance71
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Appearance72.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboCustomer.DisplayLayout.Override.CellAppearance = Appearance72
        Me.cboCustomer.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboCustomer.DisplayLayout.Override.CellPadding = 0
        Appearance73.BackColor = System.Drawing.SystemColors.Control
        Appearance73.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance73.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance73.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance73.BorderColor = System.Drawing.SystemColors.Window
        Me.cboCustomer.DisplayLayout.Override.GroupByRowAppearance = Appearance73
        Appearance74.TextHAlignAsString = "Left"
        Me.cboCustomer.DisplayLayout.Override.HeaderAppearance = Appearance74
        Me.cboCustomer.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboCustomer.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.BorderColor = System.Drawing.Color.Silver
        Me.cboCustomer.DisplayLayout.Override.RowAppearance = Appearance75
        Me.cboCustomer.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboCustomer.DisplayLayout.Override.TemplateAddRowAppearance = Appearance76
        Me.cboCustomer.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboCustomer.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboCustomer.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboCustomer.Location = New System.Drawing.Point(95, 94)
        Me.cboCustomer.Name = "cboCustomer"
        Me.cboCustomer.Size = New System.Drawing.Size(182, 22)
        Me.cboCustomer.TabIndex = 11
        '
        'cboEmployeeFirstName
        '
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboEmployeeFirstName.DisplayLayout.Appearance = Appearance77
        UltraGridColumn20.Header.Caption = "First Name"
        UltraGridColumn20.Header.Editor = Nothing
        UltraGridColumn20.Header.VisiblePosition = 0
        UltraGridColumn21.Header.Caption = "Last Name"
        UltraGridColumn21.Header.Editor = Nothing
        UltraGridColumn21.Header.VisiblePosition = 1
        UltraGridBand5.Columns.AddRange(New Object() {UltraGridColumn20, UltraGridColumn21})
        Me.cboEmployeeFirstName.DisplayLayout.BandsSerializer.Add(UltraGridBand5)
        Me.cboEmployeeFirstName.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboEmployeeFirstName.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance78.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance78.BorderColor = System.Drawing.SystemColors.Window
        Me.cboEmployeeFirstName.DisplayLayout.GroupByBox.Appearance = Appearance78
        Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboEmployeeFirstName.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance79
        Me.cboEmployeeFirstName.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance80.BackColor2 = System.Drawing.SystemColors.Control
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboEmployeeFirstName.DisplayLayout.GroupByBox.PromptAppearance = Appearance80
        Me.cboEmployeeFirstName.DisplayLayout.MaxColScrollRegions = 1
        Me.cboEmployeeFirstName.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboEmployeeFirstName.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboEmployeeFirstName.DisplayLayout.Override.ActiveCellAppearance = Appearance81
        Appearance82.BackColor = System.Drawing.SystemColors.Highlight
        Appearance82.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboEmployeeFirstName.DisplayLayout.Override.ActiveRowAppearance = Appearance82
        Me.cboEmployeeFirstName.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboEmployeeFirstName.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Me.cboEmployeeFirstName.DisplayLayout.Override.CardAreaAppearance = Appearance83
        Appearance84.BorderColor = System.Drawing.Color.Silver
        Appearance84.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboEmployeeFirstName.DisplayLayout.Override.CellAppearance = Appearance84
        Me.cboEmployeeFirstName.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboEmployeeFirstName.DisplayLayout.Override.CellPadding = 0
        Appearance85.BackColor = System.Drawing.SystemColors.Control
        Appearance85.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance85.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance85.BorderColor = System.Drawing.SystemColors.Window
        Me.cboEmployeeFirstName.DisplayLayout.Override.GroupByRowAppearance = Appearance85
        Appearance86.TextHAlignAsString = "Left"
        Me.cboEmployeeFirstName.DisplayLayout.Override.HeaderAppearance = Appearance86
        Me.cboEmployeeFirstName.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboEmployeeFirstName.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BorderColor = System.Drawing.Color.Silver
        Me.cboEmployeeFirstName.DisplayLayout.Override.RowAppearance = Appearance87
        Me.cboEmployeeFirstName.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance88.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboEmployeeFirstName.DisplayLayout.Override.TemplateAddRowAppearance = Appearance88
        Me.cboEmployeeFirstName.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboEmployeeFirstName.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboEmployeeFirstName.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboEmployeeFirstName.Location = New System.Drawing.Point(389, 18)
        Me.cboEmployeeFirstName.Name = "cboEmployeeFirstName"
        Me.cboEmployeeFirstName.Size = New System.Drawing.Size(200, 22)
        Me.cboEmployeeFirstName.TabIndex = 3
        '
        'UltraLabel15
        '
        Appearance89.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel15.Appearance = Appearance89
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(319, 22)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(69, 23)
        Me.UltraLabel15.TabIndex = 2
        Me.UltraLabel15.Text = "From:"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(707, 123)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(184, 21)
        Me.txtEmail.TabIndex = 22
        Me.txtEmail.TabStop = False
        '
        'UltraLabel10
        '
        Me.UltraLabel10.Location = New System.Drawing.Point(611, 127)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(49, 23)
        Me.UltraLabel10.TabIndex = 21
        Me.UltraLabel10.Text = "Email :"
        '
        'cboQuoteDate
        '
        Me.cboQuoteDate.DateButtons.Add(DateButton1)
        Me.cboQuoteDate.Location = New System.Drawing.Point(707, 48)
        Me.cboQuoteDate.Name = "cboQuoteDate"
        Me.cboQuoteDate.NonAutoSizeHeight = 21
        Me.cboQuoteDate.Size = New System.Drawing.Size(184, 21)
        Me.cboQuoteDate.TabIndex = 9
        Me.cboQuoteDate.Value = New Date(2010, 5, 10, 0, 0, 0, 0)
        '
        'UltraLabel5
        '
        Appearance90.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel5.Appearance = Appearance90
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(10, 22)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel5.TabIndex = 0
        Me.UltraLabel5.Text = "Trading Name :"
        '
        'UltraLabel4
        '
        Me.UltraLabel4.Location = New System.Drawing.Point(611, 51)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(61, 23)
        Me.UltraLabel4.TabIndex = 8
        Me.UltraLabel4.Text = "Date :"
        '
        'txtRevision
        '
        Me.txtRevision.Location = New System.Drawing.Point(389, 47)
        Me.txtRevision.Name = "txtRevision"
        Me.txtRevision.ReadOnly = True
        Me.txtRevision.Size = New System.Drawing.Size(200, 21)
        Me.txtRevision.TabIndex = 7
        Me.txtRevision.TabStop = False
        '
        'txtQuoteNo
        '
        Me.txtQuoteNo.Location = New System.Drawing.Point(95, 47)
        Me.txtQuoteNo.Name = "txtQuoteNo"
        Me.txtQuoteNo.ReadOnly = True
        Me.txtQuoteNo.Size = New System.Drawing.Size(182, 21)
        Me.txtQuoteNo.TabIndex = 7
        Me.txtQuoteNo.TabStop = False
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(319, 51)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(66, 23)
        Me.UltraLabel11.TabIndex = 6
        Me.UltraLabel11.Text = "Rev No. :"
        '
        'UltraLabel3
        '
        Appearance91.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel3.Appearance = Appearance91
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(10, 98)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(66, 23)
        Me.UltraLabel3.TabIndex = 10
        Me.UltraLabel3.Text = "Customer :"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(10, 51)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(66, 23)
        Me.UltraLabel2.TabIndex = 6
        Me.UltraLabel2.Text = "Quote No. :"
        '
        'cboReferral
        '
        Me.cboReferral.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboReferral.DisplayLayout.Appearance = Appearance92
        UltraGridColumn22.Header.Editor = Nothing
        UltraGridColumn22.Header.VisiblePosition = 0
        UltraGridColumn22.Hidden = True
        UltraGridColumn23.Header.Caption = "Referral"
        UltraGridColumn23.Header.Editor = Nothing
        UltraGridColumn23.Header.VisiblePosition = 1
        UltraGridColumn23.Width = 200
        UltraGridColumn24.Header.Editor = Nothing
        UltraGridColumn24.Header.VisiblePosition = 2
        UltraGridColumn24.Hidden = True
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn22, UltraGridColumn23, UltraGridColumn24})
        Me.cboReferral.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.cboReferral.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboReferral.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance93.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance93.BorderColor = System.Drawing.SystemColors.Window
        Me.cboReferral.DisplayLayout.GroupByBox.Appearance = Appearance93
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboReferral.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance94
        Me.cboReferral.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance95.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance95.BackColor2 = System.Drawing.SystemColors.Control
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboReferral.DisplayLayout.GroupByBox.PromptAppearance = Appearance95
        Me.cboReferral.DisplayLayout.MaxColScrollRegions = 1
        Me.cboReferral.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboReferral.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboReferral.DisplayLayout.Override.ActiveCellAppearance = Appearance96
        Appearance97.BackColor = System.Drawing.SystemColors.Highlight
        Appearance97.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboReferral.DisplayLayout.Override.ActiveRowAppearance = Appearance97
        Me.cboReferral.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboReferral.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Me.cboReferral.DisplayLayout.Override.CardAreaAppearance = Appearance98
        Appearance99.BorderColor = System.Drawing.Color.Silver
        Appearance99.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboReferral.DisplayLayout.Override.CellAppearance = Appearance99
        Me.cboReferral.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboReferral.DisplayLayout.Override.CellPadding = 0
        Appearance100.BackColor = System.Drawing.SystemColors.Control
        Appearance100.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance100.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance100.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance100.BorderColor = System.Drawing.SystemColors.Window
        Me.cboReferral.DisplayLayout.Override.GroupByRowAppearance = Appearance100
        Appearance101.TextHAlignAsString = "Left"
        Me.cboReferral.DisplayLayout.Override.HeaderAppearance = Appearance101
        Me.cboReferral.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboReferral.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.Color.Silver
        Me.cboReferral.DisplayLayout.Override.RowAppearance = Appearance102
        Me.cboReferral.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboReferral.DisplayLayout.Override.TemplateAddRowAppearance = Appearance103
        Me.cboReferral.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboReferral.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboReferral.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboReferral.Location = New System.Drawing.Point(119, 142)
        Me.cboReferral.MaxDropDownItems = 100
        Me.cboReferral.Name = "cboReferral"
        Me.cboReferral.Size = New System.Drawing.Size(164, 22)
        Me.cboReferral.TabIndex = 24
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance104.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel9.Appearance = Appearance104
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(10, 146)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(70, 23)
        Me.UltraLabel9.TabIndex = 23
        Me.UltraLabel9.Text = "Referral : "
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.uebQuote)
        Me.SplitContainer1.Size = New System.Drawing.Size(1090, 786)
        Me.SplitContainer1.SplitterDistance = 907
        Me.SplitContainer1.TabIndex = 0
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox2.Controls.Add(Me.tabQuote)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(3, 164)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(897, 379)
        Me.UltraGroupBox2.TabIndex = 1
        '
        'tabQuote
        '
        Me.tabQuote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabQuote.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabQuote.Controls.Add(Me.UltraTabPageControl1)
        Me.tabQuote.Controls.Add(Me.UltraTabPageControl2)
        Me.tabQuote.Controls.Add(Me.UltraTabPageControl3)
        Me.tabQuote.Controls.Add(Me.UltraTabPageControl4)
        Me.tabQuote.Location = New System.Drawing.Point(7, 6)
        Me.tabQuote.Name = "tabQuote"
        Me.tabQuote.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabQuote.Size = New System.Drawing.Size(886, 367)
        Me.tabQuote.TabIndex = 0
        UltraTab1.Key = "Header"
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "Header"
        UltraTab2.Key = "Items"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Items"
        UltraTab3.Key = "Followup"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Followup"
        UltraTab4.Key = "Revision"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Revision"
        Me.tabQuote.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(882, 341)
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox3.Controls.Add(Me.sStatus)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel27)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel26)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel25)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel14)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel13)
        Me.UltraGroupBox3.Controls.Add(Me.tbSuccessPercentage)
        Me.UltraGroupBox3.Controls.Add(Me.lblEstConversionRateLabel)
        Me.UltraGroupBox3.Controls.Add(Me.cboActConversionDate)
        Me.UltraGroupBox3.Controls.Add(Me.lblActConversionDateLabel)
        Me.UltraGroupBox3.Controls.Add(Me.cboEstConversionDate)
        Me.UltraGroupBox3.Controls.Add(Me.lblEstConversionDateLabel)
        Me.UltraGroupBox3.Controls.Add(Me.btnStage)
        Me.UltraGroupBox3.Controls.Add(Me.btnReferral)
        Me.UltraGroupBox3.Controls.Add(Me.btnPayment)
        Me.UltraGroupBox3.Controls.Add(Me.chkQuoteIsVerbal)
        Me.UltraGroupBox3.Controls.Add(Me.txtGST)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel24)
        Me.UltraGroupBox3.Controls.Add(Me.txtProfIndemnity)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel23)
        Me.UltraGroupBox3.Controls.Add(Me.txtQuoteDescription)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel22)
        Me.UltraGroupBox3.Controls.Add(Me.txtCurrencyVariation)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel21)
        Me.UltraGroupBox3.Controls.Add(Me.cboPayment)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel20)
        Me.UltraGroupBox3.Controls.Add(Me.txtLostTo)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel19)
        Me.UltraGroupBox3.Controls.Add(Me.cboStage)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel18)
        Me.UltraGroupBox3.Controls.Add(Me.txtEstimatedValue)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel17)
        Me.UltraGroupBox3.Controls.Add(Me.txtFreight)
        Me.UltraGroupBox3.Controls.Add(Me.cboReferral)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel16)
        Me.UltraGroupBox3.Controls.Add(Me.UltraLabel9)
        Me.UltraGroupBox3.Location = New System.Drawing.Point(3, 549)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(897, 230)
        Me.UltraGroupBox3.TabIndex = 2
        Me.UltraGroupBox3.Text = "Quote Additional Details"
        '
        'sStatus
        '
        Me.sStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sStatus.Location = New System.Drawing.Point(120, 200)
        Me.sStatus.Margin = New System.Windows.Forms.Padding(5)
        Me.sStatus.Name = "sStatus"
        Me.sStatus.Size = New System.Drawing.Size(769, 22)
        Me.sStatus.TabIndex = 36
        '
        'UltraLabel27
        '
        Me.UltraLabel27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance105.TextHAlignAsString = "Center"
        Me.UltraLabel27.Appearance = Appearance105
        Me.UltraLabel27.Location = New System.Drawing.Point(531, 88)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(30, 17)
        Me.UltraLabel27.TabIndex = 11
        Me.UltraLabel27.Text = "75%"
        '
        'UltraLabel26
        '
        Me.UltraLabel26.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance106.TextHAlignAsString = "Center"
        Me.UltraLabel26.Appearance = Appearance106
        Me.UltraLabel26.Location = New System.Drawing.Point(459, 88)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(30, 17)
        Me.UltraLabel26.TabIndex = 9
        Me.UltraLabel26.Text = "25%"
        '
        'UltraLabel25
        '
        Me.UltraLabel25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance107.TextHAlignAsString = "Center"
        Me.UltraLabel25.Appearance = Appearance107
        Me.UltraLabel25.Location = New System.Drawing.Point(495, 88)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(30, 17)
        Me.UltraLabel25.TabIndex = 10
        Me.UltraLabel25.Text = "50%"
        '
        'UltraLabel14
        '
        Me.UltraLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance108.TextHAlignAsString = "Center"
        Me.UltraLabel14.Appearance = Appearance108
        Me.UltraLabel14.Location = New System.Drawing.Point(557, 88)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(43, 17)
        Me.UltraLabel14.TabIndex = 12
        Me.UltraLabel14.Text = "100%"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance109.TextHAlignAsString = "Center"
        Me.UltraLabel13.Appearance = Appearance109
        Me.UltraLabel13.Location = New System.Drawing.Point(427, 88)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(26, 17)
        Me.UltraLabel13.TabIndex = 8
        Me.UltraLabel13.Text = "0%"
        '
        'tbSuccessPercentage
        '
        Me.tbSuccessPercentage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbSuccessPercentage.LargeChange = 1
        Me.tbSuccessPercentage.Location = New System.Drawing.Point(427, 59)
        Me.tbSuccessPercentage.MaxValue = 4
        Me.tbSuccessPercentage.Name = "tbSuccessPercentage"
        Me.tbSuccessPercentage.Size = New System.Drawing.Size(162, 29)
        Me.tbSuccessPercentage.TabIndex = 5
        '
        'lblEstConversionRateLabel
        '
        Me.lblEstConversionRateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEstConversionRateLabel.Location = New System.Drawing.Point(325, 62)
        Me.lblEstConversionRateLabel.Name = "lblEstConversionRateLabel"
        Me.lblEstConversionRateLabel.Size = New System.Drawing.Size(90, 23)
        Me.lblEstConversionRateLabel.TabIndex = 4
        Me.lblEstConversionRateLabel.Text = "Est. Conv. Rate:"
        '
        'cboActConversionDate
        '
        Me.cboActConversionDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboActConversionDate.DateButtons.Add(DateButton2)
        Me.cboActConversionDate.Location = New System.Drawing.Point(119, 86)
        Me.cboActConversionDate.Name = "cboActConversionDate"
        Me.cboActConversionDate.NonAutoSizeHeight = 21
        Me.cboActConversionDate.Size = New System.Drawing.Size(164, 21)
        Me.cboActConversionDate.TabIndex = 7
        Me.cboActConversionDate.Value = New Date(2010, 5, 10, 0, 0, 0, 0)
        '
        'lblActConversionDateLabel
        '
        Me.lblActConversionDateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblActConversionDateLabel.Location = New System.Drawing.Point(10, 89)
        Me.lblActConversionDateLabel.Name = "lblActConversionDateLabel"
        Me.lblActConversionDateLabel.Size = New System.Drawing.Size(90, 23)
        Me.lblActConversionDateLabel.TabIndex = 6
        Me.lblActConversionDateLabel.Text = "Act. Conv. Date:"
        '
        'cboEstConversionDate
        '
        Me.cboEstConversionDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboEstConversionDate.DateButtons.Add(DateButton3)
        Me.cboEstConversionDate.Location = New System.Drawing.Point(119, 59)
        Me.cboEstConversionDate.Name = "cboEstConversionDate"
        Me.cboEstConversionDate.NonAutoSizeHeight = 21
        Me.cboEstConversionDate.Size = New System.Drawing.Size(164, 21)
        Me.cboEstConversionDate.TabIndex = 3
        Me.cboEstConversionDate.Value = New Date(2010, 5, 10, 0, 0, 0, 0)
        '
        'lblEstConversionDateLabel
        '
        Me.lblEstConversionDateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEstConversionDateLabel.Location = New System.Drawing.Point(10, 62)
        Me.lblEstConversionDateLabel.Name = "lblEstConversionDateLabel"
        Me.lblEstConversionDateLabel.Size = New System.Drawing.Size(90, 23)
        Me.lblEstConversionDateLabel.TabIndex = 2
        Me.lblEstConversionDateLabel.Text = "Est. Conv. Date:"
        '
        'btnStage
        '
        Me.btnStage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStage.Location = New System.Drawing.Point(284, 113)
        Me.btnStage.Name = "btnStage"
        Me.btnStage.Size = New System.Drawing.Size(24, 22)
        Me.btnStage.TabIndex = 17
        Me.btnStage.TabStop = False
        Me.btnStage.Text = "..."
        '
        'btnReferral
        '
        Me.btnReferral.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReferral.Location = New System.Drawing.Point(284, 142)
        Me.btnReferral.Name = "btnReferral"
        Me.btnReferral.Size = New System.Drawing.Size(24, 22)
        Me.btnReferral.TabIndex = 25
        Me.btnReferral.TabStop = False
        Me.btnReferral.Text = "..."
        '
        'btnPayment
        '
        Me.btnPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPayment.Location = New System.Drawing.Point(591, 113)
        Me.btnPayment.Name = "btnPayment"
        Me.btnPayment.Size = New System.Drawing.Size(24, 22)
        Me.btnPayment.TabIndex = 20
        Me.btnPayment.TabStop = False
        Me.btnPayment.Text = "..."
        '
        'chkQuoteIsVerbal
        '
        Me.chkQuoteIsVerbal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkQuoteIsVerbal.Location = New System.Drawing.Point(10, 204)
        Me.chkQuoteIsVerbal.Name = "chkQuoteIsVerbal"
        Me.chkQuoteIsVerbal.Size = New System.Drawing.Size(98, 20)
        Me.chkQuoteIsVerbal.TabIndex = 34
        Me.chkQuoteIsVerbal.Text = "Verbal Quote"
        '
        'txtGST
        '
        Me.txtGST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGST.Location = New System.Drawing.Point(746, 142)
        Me.txtGST.Name = "txtGST"
        Me.txtGST.ReadOnly = True
        Me.txtGST.Size = New System.Drawing.Size(145, 21)
        Me.txtGST.TabIndex = 29
        '
        'UltraLabel24
        '
        Me.UltraLabel24.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel24.Location = New System.Drawing.Point(634, 146)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel24.TabIndex = 28
        Me.UltraLabel24.Text = "Total Tax ($) :"
        '
        'txtProfIndemnity
        '
        Me.txtProfIndemnity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProfIndemnity.Location = New System.Drawing.Point(746, 171)
        Me.txtProfIndemnity.Name = "txtProfIndemnity"
        Me.txtProfIndemnity.Size = New System.Drawing.Size(145, 21)
        Me.txtProfIndemnity.TabIndex = 33
        '
        'UltraLabel23
        '
        Me.UltraLabel23.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel23.Location = New System.Drawing.Point(634, 175)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(101, 23)
        Me.UltraLabel23.TabIndex = 32
        Me.UltraLabel23.Text = "Prof. Indemnity :"
        '
        'txtQuoteDescription
        '
        Me.txtQuoteDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuoteDescription.Location = New System.Drawing.Point(120, 32)
        Me.txtQuoteDescription.Name = "txtQuoteDescription"
        Me.txtQuoteDescription.Size = New System.Drawing.Size(771, 21)
        Me.txtQuoteDescription.TabIndex = 1
        '
        'UltraLabel22
        '
        Me.UltraLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance110.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel22.Appearance = Appearance110
        Me.UltraLabel22.Location = New System.Drawing.Point(10, 33)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(103, 23)
        Me.UltraLabel22.TabIndex = 0
        Me.UltraLabel22.Text = "Quote Description :"
        '
        'txtCurrencyVariation
        '
        Me.txtCurrencyVariation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCurrencyVariation.Location = New System.Drawing.Point(427, 142)
        Me.txtCurrencyVariation.Name = "txtCurrencyVariation"
        Me.txtCurrencyVariation.Size = New System.Drawing.Size(162, 21)
        Me.txtCurrencyVariation.TabIndex = 27
        '
        'UltraLabel21
        '
        Me.UltraLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel21.Location = New System.Drawing.Point(324, 146)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(119, 19)
        Me.UltraLabel21.TabIndex = 26
        Me.UltraLabel21.Text = "Currency Variation :"
        '
        'cboPayment
        '
        Me.cboPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Appearance111.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboPayment.DisplayLayout.Appearance = Appearance111
        UltraGridColumn25.Header.Caption = "Payment"
        UltraGridColumn25.Header.Editor = Nothing
        UltraGridColumn25.Header.VisiblePosition = 0
        UltraGridColumn25.Width = 200
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn25})
        Me.cboPayment.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.cboPayment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboPayment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance112.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance112.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance112.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance112.BorderColor = System.Drawing.SystemColors.Window
        Me.cboPayment.DisplayLayout.GroupByBox.Appearance = Appearance112
        Appearance113.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboPayment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance113
        Me.cboPayment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance114.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance114.BackColor2 = System.Drawing.SystemColors.Control
        Appearance114.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance114.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboPayment.DisplayLayout.GroupByBox.PromptAppearance = Appearance114
        Me.cboPayment.DisplayLayout.MaxColScrollRegions = 1
        Me.cboPayment.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboPayment.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance115.BackColor = System.Drawing.SystemColors.Window
        Appearance115.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboPayment.DisplayLayout.Override.ActiveCellAppearance = Appearance115
        Appearance116.BackColor = System.Drawing.SystemColors.Highlight
        Appearance116.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboPayment.DisplayLayout.Override.ActiveRowAppearance = Appearance116
        Me.cboPayment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboPayment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance117.BackColor = System.Drawing.SystemColors.Window
        Me.cboPayment.DisplayLayout.Override.CardAreaAppearance = Appearance117
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Appearance118.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboPayment.DisplayLayout.Override.CellAppearance = Appearance118
        Me.cboPayment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboPayment.DisplayLayout.Override.CellPadding = 0
        Appearance119.BackColor = System.Drawing.SystemColors.Control
        Appearance119.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance119.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance119.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance119.BorderColor = System.Drawing.SystemColors.Window
        Me.cboPayment.DisplayLayout.Override.GroupByRowAppearance = Appearance119
        Appearance120.TextHAlignAsString = "Left"
        Me.cboPayment.DisplayLayout.Override.HeaderAppearance = Appearance120
        Me.cboPayment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboPayment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance121.BackColor = System.Drawing.SystemColors.Window
        Appearance121.BorderColor = System.Drawing.Color.Silver
        Me.cboPayment.DisplayLayout.Override.RowAppearance = Appearance121
        Me.cboPayment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance122.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboPayment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance122
        Me.cboPayment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboPayment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboPayment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboPayment.Location = New System.Drawing.Point(427, 113)
        Me.cboPayment.MaxDropDownItems = 100
        Me.cboPayment.Name = "cboPayment"
        Me.cboPayment.Size = New System.Drawing.Size(162, 22)
        Me.cboPayment.TabIndex = 19
        '
        'UltraLabel20
        '
        Me.UltraLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance123.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel20.Appearance = Appearance123
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(324, 117)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(89, 23)
        Me.UltraLabel20.TabIndex = 18
        Me.UltraLabel20.Text = "Payment :"
        '
        'txtLostTo
        '
        Me.txtLostTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLostTo.Location = New System.Drawing.Point(119, 171)
        Me.txtLostTo.Name = "txtLostTo"
        Me.txtLostTo.Size = New System.Drawing.Size(470, 21)
        Me.txtLostTo.TabIndex = 31
        '
        'UltraLabel19
        '
        Me.UltraLabel19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel19.Location = New System.Drawing.Point(10, 175)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(63, 23)
        Me.UltraLabel19.TabIndex = 30
        Me.UltraLabel19.Text = "Lost To :"
        '
        'cboStage
        '
        Me.cboStage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cboStage.DisplayLayout.Appearance = Appearance124
        UltraGridColumn26.Header.Editor = Nothing
        UltraGridColumn26.Header.VisiblePosition = 0
        UltraGridColumn26.Hidden = True
        UltraGridColumn27.Header.Caption = "Stage"
        UltraGridColumn27.Header.Editor = Nothing
        UltraGridColumn27.Header.VisiblePosition = 1
        UltraGridColumn27.Width = 200
        UltraGridColumn28.Header.Editor = Nothing
        UltraGridColumn28.Header.VisiblePosition = 2
        UltraGridColumn28.Hidden = True
        UltraGridBand8.Columns.AddRange(New Object() {UltraGridColumn26, UltraGridColumn27, UltraGridColumn28})
        Me.cboStage.DisplayLayout.BandsSerializer.Add(UltraGridBand8)
        Me.cboStage.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboStage.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance125.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance125.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance125.BorderColor = System.Drawing.SystemColors.Window
        Me.cboStage.DisplayLayout.GroupByBox.Appearance = Appearance125
        Appearance126.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboStage.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance126
        Me.cboStage.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance127.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance127.BackColor2 = System.Drawing.SystemColors.Control
        Appearance127.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance127.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cboStage.DisplayLayout.GroupByBox.PromptAppearance = Appearance127
        Me.cboStage.DisplayLayout.MaxColScrollRegions = 1
        Me.cboStage.DisplayLayout.MaxRowScrollRegions = 1
        Me.cboStage.DisplayLayout.NewColumnLoadStyle = Infragistics.Win.UltraWinGrid.NewColumnLoadStyle.Hide
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cboStage.DisplayLayout.Override.ActiveCellAppearance = Appearance128
        Appearance129.BackColor = System.Drawing.SystemColors.Highlight
        Appearance129.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cboStage.DisplayLayout.Override.ActiveRowAppearance = Appearance129
        Me.cboStage.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cboStage.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Me.cboStage.DisplayLayout.Override.CardAreaAppearance = Appearance130
        Appearance131.BorderColor = System.Drawing.Color.Silver
        Appearance131.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cboStage.DisplayLayout.Override.CellAppearance = Appearance131
        Me.cboStage.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cboStage.DisplayLayout.Override.CellPadding = 0
        Appearance132.BackColor = System.Drawing.SystemColors.Control
        Appearance132.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance132.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance132.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance132.BorderColor = System.Drawing.SystemColors.Window
        Me.cboStage.DisplayLayout.Override.GroupByRowAppearance = Appearance132
        Appearance133.TextHAlignAsString = "Left"
        Me.cboStage.DisplayLayout.Override.HeaderAppearance = Appearance133
        Me.cboStage.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cboStage.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Appearance134.BorderColor = System.Drawing.Color.Silver
        Me.cboStage.DisplayLayout.Override.RowAppearance = Appearance134
        Me.cboStage.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance135.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboStage.DisplayLayout.Override.TemplateAddRowAppearance = Appearance135
        Me.cboStage.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cboStage.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cboStage.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cboStage.Location = New System.Drawing.Point(119, 113)
        Me.cboStage.MaxDropDownItems = 100
        Me.cboStage.Name = "cboStage"
        Me.cboStage.Size = New System.Drawing.Size(164, 22)
        Me.cboStage.TabIndex = 16
        '
        'UltraLabel18
        '
        Me.UltraLabel18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance136.ForeColor = System.Drawing.Color.Red
        Me.UltraLabel18.Appearance = Appearance136
        Me.UltraLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(10, 117)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel18.TabIndex = 15
        Me.UltraLabel18.Text = "Stage :"
        '
        'txtEstimatedValue
        '
        Me.txtEstimatedValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEstimatedValue.Location = New System.Drawing.Point(746, 113)
        Me.txtEstimatedValue.Name = "txtEstimatedValue"
        Me.txtEstimatedValue.ReadOnly = True
        Me.txtEstimatedValue.Size = New System.Drawing.Size(145, 21)
        Me.txtEstimatedValue.TabIndex = 22
        Me.txtEstimatedValue.TabStop = False
        '
        'UltraLabel17
        '
        Me.UltraLabel17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel17.Location = New System.Drawing.Point(634, 117)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(113, 23)
        Me.UltraLabel17.TabIndex = 21
        Me.UltraLabel17.Text = "Estimated Value ($) :"
        '
        'txtFreight
        '
        Me.txtFreight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFreight.Location = New System.Drawing.Point(746, 84)
        Me.txtFreight.Name = "txtFreight"
        Me.txtFreight.Size = New System.Drawing.Size(145, 21)
        Me.txtFreight.TabIndex = 14
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel16.Location = New System.Drawing.Point(634, 88)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(101, 23)
        Me.UltraLabel16.TabIndex = 13
        Me.UltraLabel16.Text = "Freight ($) :"
        '
        'uebQuote
        '
        Me.uebQuote.AnimationEnabled = False
        Me.uebQuote.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarItem1.Key = "Save Quote"
        Appearance137.Image = Global.My.Resources.Resources.Save
        UltraExplorerBarItem1.Settings.AppearancesLarge.Appearance = Appearance137
        UltraExplorerBarItem1.Text = "Save"
        UltraExplorerBarItem2.Key = "Preview Quote"
        Appearance138.Image = Global.My.Resources.Resources.PrintPreview
        UltraExplorerBarItem2.Settings.AppearancesLarge.Appearance = Appearance138
        UltraExplorerBarItem2.Text = "Preview"
        UltraExplorerBarItem3.Key = "Email Quote"
        Appearance139.Image = Global.My.Resources.Resources.EmailQuote
        UltraExplorerBarItem3.Settings.AppearancesLarge.Appearance = Appearance139
        UltraExplorerBarItem3.Text = "Email"
        UltraExplorerBarItem4.Key = "Add Revision"
        Appearance140.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem4.Settings.AppearancesLarge.Appearance = Appearance140
        UltraExplorerBarItem4.Text = "Add Revision"
        UltraExplorerBarItem5.Key = "Close"
        Appearance141.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem5.Settings.AppearancesLarge.Appearance = Appearance141
        UltraExplorerBarItem5.Text = "Close"
        UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5})
        UltraExplorerBarGroup1.Key = "Quote"
        UltraExplorerBarGroup1.Text = "Quote"
        UltraExplorerBarItem6.Key = "Add Item"
        Appearance142.Image = Global.My.Resources.Resources.IconInsert
        UltraExplorerBarItem6.Settings.AppearancesLarge.Appearance = Appearance142
        UltraExplorerBarItem6.Text = "Add Item"
        UltraExplorerBarItem7.Key = "Edit Item"
        Appearance143.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem7.Settings.AppearancesLarge.Appearance = Appearance143
        UltraExplorerBarItem7.Text = "Edit"
        UltraExplorerBarItem8.Key = "Delete Item"
        Appearance144.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem8.Settings.AppearancesLarge.Appearance = Appearance144
        UltraExplorerBarItem8.Text = "Delete"
        UltraExplorerBarItem9.Key = "Close"
        Appearance145.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem9.Settings.AppearancesLarge.Appearance = Appearance145
        UltraExplorerBarItem9.Text = "Close"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9})
        UltraExplorerBarGroup2.Key = "Items"
        UltraExplorerBarGroup2.Text = "Items"
        UltraExplorerBarItem10.Key = "Phone Followup"
        Appearance146.Image = Global.My.Resources.Resources.Phone
        UltraExplorerBarItem10.Settings.AppearancesLarge.Appearance = Appearance146
        UltraExplorerBarItem10.Text = "By Phone"
        UltraExplorerBarItem11.Key = "Email Followup"
        Appearance147.Image = Global.My.Resources.Resources.EmailFollowup
        UltraExplorerBarItem11.Settings.AppearancesLarge.Appearance = Appearance147
        UltraExplorerBarItem11.Text = "By Email"
        UltraExplorerBarItem12.Key = "Edit Followup"
        Appearance148.Image = Global.My.Resources.Resources.IconEdit
        UltraExplorerBarItem12.Settings.AppearancesLarge.Appearance = Appearance148
        UltraExplorerBarItem12.Text = "Edit"
        UltraExplorerBarItem13.Key = "Delete Followup"
        Appearance149.Image = Global.My.Resources.Resources.IconDelete
        UltraExplorerBarItem13.Settings.AppearancesLarge.Appearance = Appearance149
        UltraExplorerBarItem13.Text = "Delete"
        UltraExplorerBarItem14.Key = "Close"
        Appearance150.Image = Global.My.Resources.Resources.IconClose
        UltraExplorerBarItem14.Settings.AppearancesLarge.Appearance = Appearance150
        UltraExplorerBarItem14.Text = "Close"
        UltraExplorerBarGroup3.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem10, UltraExplorerBarItem11, UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem14})
        UltraExplorerBarGroup3.Key = "Followup"
        UltraExplorerBarGroup3.Text = "Followup"
        Me.uebQuote.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.uebQuote.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.LargeImagesWithTextBelow
        Me.uebQuote.ImageSizeLarge = New System.Drawing.Size(60, 60)
        Me.uebQuote.Location = New System.Drawing.Point(0, 0)
        Me.uebQuote.Name = "uebQuote"
        Me.uebQuote.Size = New System.Drawing.Size(175, 782)
        Me.uebQuote.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.Listbar
        Me.uebQuote.TabIndex = 0
        Me.uebQuote.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'epError
        '
        Me.epError.ContainerControl = Me
        '
        'uspItems
        '
        Me.uspItems.GridControl = Me.dgItems
        Me.uspItems.IDColumnName = Nothing
        Me.uspItems.SelectedID = CType(0, Long)
        '
        'uspFollowup
        '
        Me.uspFollowup.GridControl = Me.dgFollowup
        Me.uspFollowup.IDColumnName = Nothing
        Me.uspFollowup.SelectedID = CType(0, Long)
        '
        'uspRevision
        '
        Me.uspRevision.GridControl = Me.dgRevision
        Me.uspRevision.IDColumnName = Nothing
        Me.uspRevision.SelectedID = CType(0, Long)
        '
        'frmQuoteAddEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1090, 786)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQuoteAddEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add / Edit Quote"
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.txtSectionCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSectionDesc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.dgFollowup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.dgRevision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cboTradingName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmployeeLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustomerLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCustomerFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEmployeeFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboQuoteDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRevision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuoteNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboReferral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.tabQuote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabQuote.ResumeLayout(False)
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.tbSuccessPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboActConversionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEstConversionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuoteIsVerbal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfIndemnity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuoteDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurrencyVariation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLostTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEstimatedValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFreight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uebQuote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
