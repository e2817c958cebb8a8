Imports System.Data.OleDb

Public Class frmMarginiDiStampa

    ''' <summary>
    ''' Set once by the constructor and reused by LoadData and SaveData to read and write the four
    ''' margin options.
    ''' </summary>
    Private connection As OleDbConnection
    ''' <summary>
    ''' Stays False unless the user confirms with OK, so a caller checks it after the form closes
    ''' before trusting the four margin fields below.
    ''' </summary>
    Public UseMargins As Boolean
    Public UpMargin As Double   'top
    Public DownMargin As Double ' bottom
    Public LeftMargin As Double
    Public RightMargin As Double

    Public Sub New(ByVal conn As OleDbConnection)

        ' Chiamata richiesta da Progettazione moduli Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Init(conn)
    End Sub

    ''' <summary>
    ''' The margin fields start at -1, but LoadData catches its own errors, so the copies below
    ''' always run and leave the fields holding whatever the controls show, while UseMargins stays
    ''' False.
    ''' </summary>
    Private Sub Init(ByVal conn As OleDbConnection)

        Try
            connection = conn
            UseMargins = False
            UpMargin = -1
            DownMargin = -1
            LeftMargin = -1
            RightMargin = -1

            LoadData()

            UpMargin = CDbl(mUp.Value)
            DownMargin = CDbl(mDown.Value)
            LeftMargin = CDbl(mLeft.Value)
            RightMargin = CDbl(mRight.Value)

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub


    Private Sub LoadData()

        Try
            ' Each stored option falls back to the given value when read, and these fallbacks (1,
            ' 2.5, 1, 1) are the same ones the defaults button puts back.
            mUp.Value = CDbl(FpcConfig.GetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginUp, CDbl(1), False))
            mDown.Value = CDbl(FpcConfig.GetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginDown, CDbl(2.5), False))
            mLeft.Value = CDbl(FpcConfig.GetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginLeft, CDbl(1), False))
            mRight.Value = CDbl(FpcConfig.GetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginRight, CDbl(1), False))

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub

    Private Sub SaveData()

        Try
            ' Each value is written as text from Double.ToString, so it uses the current culture's
            ' number format.
            Call FpcConfig.SetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginUp, CDbl(mUp.Value).ToString(), " ", "")
            Call FpcConfig.SetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginDown, CDbl(mDown.Value).ToString(), " ", "")
            Call FpcConfig.SetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginLeft, CDbl(mLeft.Value).ToString(), " ", "")
            Call FpcConfig.SetOptionValue(connection, FpcConfig.enOption.StampaEstrattoContoMarginRight, CDbl(mRight.Value).ToString(), " ", "")

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Try
            ' SaveData logs its own failures without rethrowing, so the margins are still returned
            ' and the form still closes even when saving fails.
            SaveData()
            UseMargins = True
            UpMargin = CDbl(mUp.Value)
            DownMargin = CDbl(mDown.Value)
            LeftMargin = CDbl(mLeft.Value)
            RightMargin = CDbl(mRight.Value)
            Me.Close()

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click


        Try
            ' Cancel puts back the -1 values and overwrites the stored margins that Init copied
            ' in, so a caller gets no usable values.
            UseMargins = False
            UpMargin = -1
            DownMargin = -1
            LeftMargin = -1
            RightMargin = -1
            Me.Close()

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub

    Private Sub btnImpostaValoriPredefiniti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpostaValoriPredefiniti.Click

        Try
            ' Only the controls change here, and nothing is stored until OK runs SaveData.
            mUp.Value = 1D
            mDown.Value = 2.5D
            mLeft.Value = 1D
            mRight.Value = 1D

        Catch ex As Exception
            Call ErrorLog.Log("Errore", ex, False, "", True, True, False)
        End Try

    End Sub

End Class
