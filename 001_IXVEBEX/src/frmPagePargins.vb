' Lets the user view and edit the four page margins of a Crystal Reports document. The constructor
' stores the report, builds the controls and then fills each text box with the report's margin
' times 100 divided by 567. The OK and cancel buttons only set DialogResult, and the caller reads
' TopMargin, BottomMargin, LeftMargin and RightMargin afterwards.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmPagePargins

    Private rpt As ReportDocument
    Private padre As frmStampeViewer

    Public ReadOnly Property TopMargin() As Integer
        Get
            ' Any text Integer.Parse rejects, whether empty, non-numeric or out of range, yields
            ' -1, as in the other three margin properties.
            Try
                Return Integer.Parse(txtTop.Text)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property BottomMargin() As Integer
        Get
            Try
                Return Integer.Parse(txtBottom.Text)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property LeftMargin() As Integer
        Get
            Try
                Return Integer.Parse(txtLeft.Text)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property RightMargin() As Integer
        Get
            Try
                Return Integer.Parse(txtRight.Text)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Sub New(ByVal rpt As ReportDocument, ByVal padre As frmStampeViewer)
        MyBase.New()

        Me.rpt = rpt
        Me.padre = padre

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it writes into the text boxes that call creates.
        init()
    End Sub

    Private Sub init()
        ' Example: 720 gives 72000 / 567 ≈ 126.98, which CInt rounds to 127.
        txtTop.Text = CInt(rpt.PrintOptions.PageMargins.topMargin * 100 / 567).ToString()
        txtBottom.Text = CInt(rpt.PrintOptions.PageMargins.bottomMargin * 100 / 567).ToString()
        txtLeft.Text = CInt(rpt.PrintOptions.PageMargins.leftMargin * 100 / 567).ToString()
        txtRight.Text = CInt(rpt.PrintOptions.PageMargins.rightMargin * 100 / 567).ToString()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
