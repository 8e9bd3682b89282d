Partial Public Class RptMV0492_Out

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub
    
    'Note: the following procedure is required by the ActiveReports Designer
    'It can be modified using the ActiveReports Designer.
    'Do not modify it using the code editor.
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblh04 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblh05 As DataDynamics.ActiveReports.Label
    Private lblLine As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblERR As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblSDATE As DataDynamics.ActiveReports.Label
    Private lblKUBN As DataDynamics.ActiveReports.Label
    Private lblDENP As DataDynamics.ActiveReports.Label
    Private lblGYO As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private lblFRKUBN As DataDynamics.ActiveReports.Label
	
	Public Sub InitializeReport()
		Me.LoadLayout(Me.GetType, "MV0492.RptMV0492_Out.rpx")
		Me.PageHeader = Me.Sections("PageHeader")
		Me.Detail = Me.Sections("Detail")
		Me.PageFooter = Me.Sections("PageFooter")
		Me.txtHead = CType(Me.PageHeader.Controls(0),DataDynamics.ActiveReports.TextBox)
		Me.lblDATE = CType(Me.PageHeader.Controls(1),DataDynamics.ActiveReports.Label)
		Me.Label1 = CType(Me.PageHeader.Controls(2),DataDynamics.ActiveReports.Label)
		Me.Label3 = CType(Me.PageHeader.Controls(3),DataDynamics.ActiveReports.Label)
		Me.Label4 = CType(Me.PageHeader.Controls(4),DataDynamics.ActiveReports.Label)
		Me.txtPGMID = CType(Me.PageHeader.Controls(5),DataDynamics.ActiveReports.TextBox)
		Me.txtVer = CType(Me.PageHeader.Controls(6),DataDynamics.ActiveReports.TextBox)
		Me.txtSEQ = CType(Me.PageHeader.Controls(7),DataDynamics.ActiveReports.TextBox)
		Me.txtPage = CType(Me.PageHeader.Controls(8),DataDynamics.ActiveReports.TextBox)
		Me.txtTotalPage = CType(Me.PageHeader.Controls(9),DataDynamics.ActiveReports.TextBox)
		Me.Label5 = CType(Me.PageHeader.Controls(10),DataDynamics.ActiveReports.Label)
		Me.Label6 = CType(Me.PageHeader.Controls(11),DataDynamics.ActiveReports.Label)
		Me.Line1 = CType(Me.PageHeader.Controls(12),DataDynamics.ActiveReports.Line)
		Me.LineHead = CType(Me.PageHeader.Controls(13),DataDynamics.ActiveReports.Line)
		Me.lblH01 = CType(Me.PageHeader.Controls(14),DataDynamics.ActiveReports.Label)
		Me.lblH02 = CType(Me.PageHeader.Controls(15),DataDynamics.ActiveReports.Label)
		Me.lblH08 = CType(Me.PageHeader.Controls(16),DataDynamics.ActiveReports.Label)
		Me.lblH10 = CType(Me.PageHeader.Controls(17),DataDynamics.ActiveReports.Label)
		Me.lblh04 = CType(Me.PageHeader.Controls(18),DataDynamics.ActiveReports.Label)
		Me.lblH03 = CType(Me.PageHeader.Controls(19),DataDynamics.ActiveReports.Label)
		Me.lblH06 = CType(Me.PageHeader.Controls(20),DataDynamics.ActiveReports.Label)
		Me.lblH07 = CType(Me.PageHeader.Controls(21),DataDynamics.ActiveReports.Label)
		Me.lblH09 = CType(Me.PageHeader.Controls(22),DataDynamics.ActiveReports.Label)
		Me.lblh05 = CType(Me.PageHeader.Controls(23),DataDynamics.ActiveReports.Label)
		Me.lblLine = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.Label)
		Me.lblJAN = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.Label)
		Me.lblERR = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.Label)
		Me.lblTENPO = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.Label)
		Me.lblSDATE = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.Label)
		Me.lblKUBN = CType(Me.Detail.Controls(5),DataDynamics.ActiveReports.Label)
		Me.lblDENP = CType(Me.Detail.Controls(6),DataDynamics.ActiveReports.Label)
		Me.lblGYO = CType(Me.Detail.Controls(7),DataDynamics.ActiveReports.Label)
		Me.Label2 = CType(Me.Detail.Controls(8),DataDynamics.ActiveReports.Label)
		Me.lblFRKUBN = CType(Me.Detail.Controls(9),DataDynamics.ActiveReports.Label)
	End Sub

End Class
