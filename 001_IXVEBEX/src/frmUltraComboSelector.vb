Imports System.ComponentModel

''' <summary>
''' Modal picker. The caller reads Conferma after the form closes. It is True only when btnConferma
''' closed the form.
''' </summary>
Public Class frmUltraComboSelector

#Region "Form-level variable"

    ''' <summary>
    ''' Only the two button handlers set this. Closing uses it to tell a button close from any other
    ''' close, such as the title bar X.
    ''' </summary>
    Private mTheUserIsClosingTheForm As Boolean

    Private mConferma As Boolean

#End Region


#Region "Costruttore, init e basta"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Init()
    End Sub

    Public Property Conferma() As Boolean
        Get
            Return mConferma
        End Get
        Set(ByVal Value As Boolean)
            mConferma = Value
        End Set
    End Property

    Private Sub Init()
        Try
            'INIZIALIZZA VARIABILI DEL FORM
            mConferma = False
            mTheUserIsClosingTheForm = False

            'INIZIALIZZA CONTROLLI SUL FORM
            UltraCombo.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Catch ex As Exception
            ErrorLog.Log("", ex)
        End Try

    End Sub

#End Region

#Region "HANDLER button click"

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        Try
            ' Both flags are set before Close because the Closing handler reads them.
            mConferma = True
            mTheUserIsClosingTheForm = True
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("", ex)
        End Try
    End Sub


    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Try
            mConferma = False
            mTheUserIsClosingTheForm = True
            Me.Close()
        Catch ex As Exception
            ErrorLog.Log("", ex)
        End Try
    End Sub

    ''' <summary>se non sono uscito con unconklick su uno dei due bottoni allora
    ''' mi hanno dato una mossa per la chiusura del form fuori dai limiti permessi
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmUltraComboSelector_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Not mTheUserIsClosingTheForm Then
                ' Any other way of closing counts as cancel, even if Conferma was set from outside
                ' through the property.
                mConferma = False 'fai finta di aver cliccato annulla e basta
            End If
        Catch ex As Exception
            ErrorLog.Log("", ex)
        End Try
    End Sub

#End Region

End Class
