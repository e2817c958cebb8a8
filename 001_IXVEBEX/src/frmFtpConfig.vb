' Edits the option rows of Z_Opzioni in group 'Formazione' whose Nome starts with XmlFtp. The rows
' are loaded through an OleDbDataAdapter into a DataSet bound to an Infragistics grid. Only Valore
' can be edited, and changes are written back when the form closes. Descrizione is widened to fill
' the width the other visible columns leave free, both at layout time and on every resize. With
' Option Compare Text, column key comparisons here ignore case.
Option Compare Text

Imports System.Data
Imports System.Data.OleDb

Public Class frmFtpConfig

    Private dsFtpConfig As DataSet
    Private daFtpConfig As OleDbDataAdapter
    Private cbFtpConfig As OleDbCommandBuilder

    Public Sub New(ByVal DBConnection As OleDbConnection)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init(DBConnection)
    End Sub

    ''' <summary>
    ''' Runs once from the constructor; the connection passed in is used as given.
    ''' </summary>
    Public Sub Init(ByVal DBConnection As OleDbConnection)
        Dim mConnection As OleDbConnection = DBConnection
        Dim mCommand As New OleDbCommand

        mCommand.Connection = mConnection
        mCommand.CommandType = CommandType.Text
        ' In this query % is the wildcard, so any Nome beginning with XmlFtp matches, for example
        ' XmlFtpServer or XmlFtpUser.
        mCommand.CommandText = "SELECT Gruppo, Nome, Valore, Descrizione FROM Z_Opzioni WHERE (((Z_Opzioni.Gruppo)='Formazione') AND ((Z_Opzioni.Nome) Like 'XmlFtp%'))"

        dsFtpConfig = New DataSet
        daFtpConfig = New OleDbDataAdapter
        ' The command builder derives update, insert and delete commands from the SelectCommand
        ' when Update runs at closing. The selected columns must include a primary key or unique
        ' column of Z_Opzioni for this to work.
        cbFtpConfig = New OleDbCommandBuilder(daFtpConfig)
        daFtpConfig.SelectCommand = mCommand
        daFtpConfig.Fill(dsFtpConfig)

        ' Binding the whole DataSet shows its single filled table as band 0, which the layout and
        ' sizing code read.
        Ugrid.DataSource = dsFtpConfig
    End Sub

    ''' <summary>
    ''' UpdateData first commits a value still being typed in the active cell. Without it, the
    ''' adapter would miss the last edit, because Update sends only rows whose state changed.
    ''' </summary>
    Private Sub frmFtpConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '---salva i dati modificati senza terminare l'editazione
        Ugrid.UpdateData()
        daFtpConfig.Update(dsFtpConfig)
    End Sub

    Private Sub Ugrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Ugrid.InitializeLayout

        With e.Layout
            .Appearance.BackColor = System.Drawing.Color.FromArgb(CType(128, Byte), CType(186, Byte), CType(187, Byte))
            .Appearance.BorderColor3DBase = System.Drawing.Color.FromArgb(CType(192, Byte), CType(255, Byte), CType(255, Byte))
            .Appearance.BorderColor = System.Drawing.Color.Teal

            .CaptionAppearance.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(242, Byte), CType(242, Byte))
            .CaptionAppearance.FontData.Name = "Arial"
            .CaptionAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .CaptionAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.True
            .CaptionAppearance.FontData.SizeInPoints = 13

            .Override.HeaderAppearance.BackColor = System.Drawing.Color.FromArgb(CType(216, Byte), CType(255, Byte), CType(255, Byte))
            .Override.HeaderAppearance.FontData.Name = "Arial"
            .Override.HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .Override.HeaderAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            .Override.HeaderAppearance.FontData.SizeInPoints = 10

            .Override.RowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(250, Byte), CType(255, Byte), CType(255, Byte))
            .Override.RowAppearance.FontData.Name = "Arial"
            .Override.RowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            .Override.RowAppearance.FontData.Italic = Infragistics.Win.DefaultableBoolean.False
            .Override.RowAppearance.FontData.SizeInPoints = 9

            .Override.RowSelectorAppearance.BackColor = System.Drawing.Color.FromArgb(CType(216, Byte), CType(255, Byte), CType(255, Byte))
            .Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
            .ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Deferred
        End With

        ' Edit Columns
        Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' Columns are matched by key; any column outside the four known ones is hidden and
        ' disabled.
        For Each c In CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid).DisplayLayout.Bands(0).Columns

            Select Case c.Key
                Case "Gruppo"
                    c.Hidden = True
                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Case "Nome"
                    c.Width = 210
                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Case "Valore"
                    c.Width = 150
                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                Case "Descrizione"
                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                Case Else
                    c.Hidden = True
                    c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            End Select
        Next
        '-permette descrizione lunga
        AutoSizeDescrizione()
    End Sub

    ''' <summary>
    ''' Called on every resize so Descrizione keeps filling the grid as the form changes size.
    ''' </summary>
    Private Sub Ugrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ugrid.Resize
        AutoSizeDescrizione()
    End Sub

    ''' <summary>
    ''' Example: a grid 600 wide with a 20 wide row selector gives 600-20-10 = 570. Taking away Nome
    ''' (210) leaves 360, and taking away Valore (150) leaves 210. Hidden Gruppo is skipped, and 100
    ''' is the floor at each step.
    ''' </summary>
    Private Sub AutoSizeDescrizione()
        '-permette descrizione lunga, intanto lavora senza scroller va vedere se prevedere anche quando rullano.
        Dim c, c1 As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim DescrizioneWidth As Integer

        For Each c In Ugrid.DisplayLayout.Bands(0).Columns
            If c.Key = "Descrizione" Then
                DescrizioneWidth = Ugrid.Width - Ugrid.DisplayLayout.Bands(0).RowSelectorWidthResolved - 10
                c.Width = IIf(DescrizioneWidth > 100, DescrizioneWidth, 100)
                '-calcola il width
                For Each c1 In Ugrid.DisplayLayout.Bands(0).Columns
                    If c1.Hidden = False And c1.Key <> "Descrizione" Then
                        c.Width = IIf(c.Width - c1.Width > 100, c.Width - c1.Width, 100)
                    End If
                Next
            End If
        Next

    End Sub
End Class
