''' <summary>
''' Two read-only records hold the minimum-credit thresholds of a special constraint, one scoped to
''' a group of years and one to a single year inside such a group. Every value is set once through
''' the constructor and then only read through properties, with no validation or conversion. The
''' per-year record repeats the group record's fields and adds the year, and links back to the group
''' through IDVincoloGruppoAnni. Credit totals are Double, so fractional thresholds are kept as
''' given.
''' </summary>
Public Class clsVincoliParticolariGruppoPeriodi
    Private p_ID As Integer
    Private p_IDRegolamento As Integer
    Private p_IDVincoloGruppoAnni As Integer
    Private p_CodiceVincoloParticolare As String
    Private p_NumMinimoCrediti As Double
    Private p_NumMinimoCreditiObbl As Double

    Public ReadOnly Property ID() As Integer
        Get
            Return p_ID
        End Get
    End Property

    Public ReadOnly Property IDRegolamento() As Integer
        Get
            Return p_IDRegolamento
        End Get
    End Property

    Public ReadOnly Property IDVincoloGruppoAnni() As Integer
        Get
            Return p_IDVincoloGruppoAnni
        End Get
    End Property

    Public ReadOnly Property codiceVincoloParticolare() As String
        Get
            Return p_CodiceVincoloParticolare
        End Get
    End Property

    Public ReadOnly Property numMinimoCrediti() As Double
        Get
            Return p_NumMinimoCrediti
        End Get
    End Property

    Public ReadOnly Property numMinimoCreditiObbl() As Double
        Get
            Return p_NumMinimoCreditiObbl
        End Get
    End Property

    ''' <summary>
    ''' Arguments are stored exactly as passed: a Nothing code stays Nothing, and zero or negative
    ''' credit values are accepted.
    ''' </summary>
    Public Sub New(ByVal parID As Integer, ByVal parIDRegolamento As Integer, ByVal parIDVincoloGruppoAnni As Integer, ByVal parCodiceVincoloParticolare As String, _
     ByVal parNumMinimoCrediti As Double, ByVal parNumMinimoCreditiObbl As Double)
        p_ID = parID
        p_IDRegolamento = parIDRegolamento
        p_IDVincoloGruppoAnni = parIDVincoloGruppoAnni
        p_CodiceVincoloParticolare = parCodiceVincoloParticolare
        p_NumMinimoCrediti = parNumMinimoCrediti
        p_NumMinimoCreditiObbl = parNumMinimoCreditiObbl
    End Sub
End Class


''' <summary>
''' Each instance binds one year to a constraint group through IDVincoloGruppoAnni and repeats the
''' same two credit thresholds at year level.
''' </summary>
Public Class clsVincoliParticolariPeriodo
    Private p_ID As Integer
    Private p_IDRegolamento As Integer
    Private p_IDVincoloGruppoAnni As Integer
    Private p_Anno As Integer
    Private p_CodiceVincoloParticolare As String
    Private p_NumMinimoCrediti As Double
    Private p_NumMinimoCreditiObbl As Double

    Public ReadOnly Property ID() As Integer
        Get
            Return p_ID
        End Get
    End Property

    Public ReadOnly Property IDRegolamento() As Integer
        Get
            Return p_IDRegolamento
        End Get
    End Property

    Public ReadOnly Property IDVincoloGruppoAnni() As Integer
        Get
            Return p_IDVincoloGruppoAnni
        End Get
    End Property

    Public ReadOnly Property anno() As Integer
        Get
            Return p_Anno
        End Get
    End Property

    Public ReadOnly Property codiceVincoloParticolare() As String
        Get
            Return p_CodiceVincoloParticolare
        End Get
    End Property

    Public ReadOnly Property numMinimoCrediti() As Double
        Get
            Return p_NumMinimoCrediti
        End Get
    End Property

    Public ReadOnly Property numMinimoCreditiObbl() As Double
        Get
            Return p_NumMinimoCreditiObbl
        End Get
    End Property

    ''' <summary>
    ''' The year sits between IDVincoloGruppoAnni and the code, so positional calls written for the
    ''' group record do not fit this signature.
    ''' </summary>
    Public Sub New(ByVal parID As Integer, ByVal parIDRegolamento As Integer, ByVal parIDVincoloGruppoAnni As Integer, ByVal parAnno As Integer, ByVal parCodiceVincoloParticolare As String, _
     ByVal parNumMinimoCrediti As Double, ByVal parNumMinimoCreditiObbl As Double)
        p_ID = parID
        p_IDRegolamento = parIDRegolamento
        p_IDVincoloGruppoAnni = parIDVincoloGruppoAnni
        p_Anno = parAnno
        p_CodiceVincoloParticolare = parCodiceVincoloParticolare
        p_NumMinimoCrediti = parNumMinimoCrediti
        p_NumMinimoCreditiObbl = parNumMinimoCreditiObbl
    End Sub
End Class
