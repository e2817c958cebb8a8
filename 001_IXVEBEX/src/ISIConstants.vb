''' <summary>
''' Costanti comuni della libreria. I file la chiamano anche VELVOVOConstants
''' (alias di progetto verso questo stesso modulo).
''' </summary>
Public Module ISIConstants

    ''' <summary>Tipo di lavoro sugli estratti conto; il valore finisce in ProcessiEC.TipoProcesso e indicizza textJobKindEC.</summary>
    Public Enum enJobKind
        eSinglePrintEC = 0
        eMassPrintEC = 1
        eSinglePubblishEC = 2
        eMassPubblishEC = 3
    End Enum

    ''' <summary>Descrizione del processo per ogni enJobKind, nello stesso ordine dell'enum.</summary>
    Public ReadOnly textJobKindEC() As String = {"Stampa estratto conto singolo", "Stampa estratti conto massiva", "Pubblicazione estratto conto singolo", "Pubblicazione estratti conto massiva"}

    ''' <summary>True when this library was compiled with DEBUG defined.</summary>
    Public Function IsDebugCompiled() As Boolean
#If DEBUG Then
        Return True
#Else
        Return False
#End If
    End Function

    ''' <summary>Testo della riga "nessuna persona" (IDPersona -1) in Nome, Cognome, CodiceFiscale e Nominativo.</summary>
    Public Const stringNameNull As String = "(nessuno)"

    ''' <summary>Margine in pixel aggiunto alla larghezza misurata di una colonna della griglia.</summary>
    Public Const kWidth As Integer = 10

    ''' <summary>Versione del portale web che questa libreria accetta (Z_Opzioni Portale/Versione).</summary>
    Public Const webVersion As Integer = 1

    ''' <summary>GEM: anni da aggiungere al primo anno del quinquennio per averne l'ultimo.</summary>
    Public Const gapPeriod_GEM As Integer = 4

    ''' <summary>GEM/ARC: chiave di ogni anno del periodo in DatiVerifiche (come vincoloAnno.Anno.ToString).</summary>
    Public ReadOnly nomiAnniVerificheCFP_GEM() As String = {"1", "2", "3", "4", "5"}

    ''' <summary>ING: CFP minimi del periodo, e tetto dei computabili.</summary>
    Public Const maxCFPNr_ING As Integer = 60

    ''' <summary>ING: tetto dei CFP computabili nell'anno annoZeroVerificheCFP_ING.</summary>
    Public Const maxCFP2013Nr_ING As Integer = 30

    ''' <summary>ING: primo anno delle verifiche CFP.</summary>
    Public Const annoZeroVerificheCFP_ING As Integer = 2013

    ''' <summary>ING: nome (e chiave in DatiVerifiche) della riga di verifica dell'intero periodo.</summary>
    Public Const namePeriodoVerifiche_ING As String = "Periodo complessivo"

    ''' <summary>AVV: IDEvFormParticolare della formazione a distanza (FAD).</summary>
    Public Const IDEvFormParticolareFAD_AVV As Integer = 1

    ''' <summary>ODCEC: CFP minimi nel triennio.</summary>
    Public Const minCFPTriennio_ODCEC As Integer = 90

    ''' <summary>ODCEC: CFP minimi nel triennio nelle materie obbligatorie.</summary>
    Public Const minCFPObblTriennio_ODCEC As Integer = 9

    ''' <summary>ODCEC: CFP minimi annui per gli ultrasessantacinquenni (se manca l'opzione).</summary>
    Public Const minCFPAnnoOver65_ODCEC As Integer = 7

    ''' <summary>ODCEC: CFP minimi nel triennio per gli ultrasessantacinquenni (se manca l'opzione).</summary>
    Public Const minCFPTriennioOver65_ODCEC As Integer = 30

    ''' <summary>ODCEC: CFP minimi annui per chi non esercita la professione (se manca l'opzione).</summary>
    Public Const minCFPAnnoNonEsercitaProfessione_ODCEC As Integer = 7

    ''' <summary>ODCEC: CFP minimi nel triennio per chi non esercita la professione (se manca l'opzione).</summary>
    Public Const minCFPTriennioNonEsercitaProfessione_ODCEC As Integer = 30

    ''' <summary>ODCEC: CFP minimi annui per gli iscritti nell'elenco speciale (se manca l'opzione).</summary>
    Public Const minCFPAnnoElencoSpeciale_ODCEC As Integer = 7

    ''' <summary>ODCEC: CFP minimi nel triennio per gli iscritti nell'elenco speciale (se manca l'opzione).</summary>
    Public Const minCFPTriennioElencoSpeciale_ODCEC As Integer = 30

    ''' <summary>ODCEC: IDTipoPeriodoCondizionamentoCFP del periodo di non esercizio della professione.</summary>
    Public Const IDPeriodoCondizionamentoCFPNonEsercitaProfessione_ODCEC As Integer = 1

    ''' <summary>ODCEC: IDTipoPeriodoCondizionamentoCFP dell'iscrizione nell'elenco speciale.</summary>
    Public Const IDPeriodoCondizionamentoCFPElencoSpeciale_ODCEC As Integer = 2

    ''' <summary>ODCEC: IDTipoPeriodoCondizionamentoCFP della gravidanza.</summary>
    Public Const IDPeriodoCondizionamentoCFPGravidanza_ODCEC As Integer = 3

    ''' <summary>ODCEC: IDCategoria (CategorieAppartenenzaPersone) della disabilità permanente.</summary>
    Public Const IDCategoriaDisabilitaPermanente_ODCEC As Integer = 1

    ''' <summary>ODCEC: IDEsenzione per maternità (6 è già l'esenzione del primo anno).</summary>
    Public Const IDEsenzionePerMaternita_ODCEC As Integer = 1

    ''' <summary>ODCEC: età da cui si applica la riduzione dei CFP.</summary>
    Public Const etaPerRiduzioneCFP_ODCEC As Integer = 65

    ''' <summary>ODCEC: CodiceVincoloParticolare dei vincoli per gli ultrasessantacinquenni.</summary>
    Public Const ODCEC_OVER_65 As String = "OVER_65"

    ''' <summary>ODCEC: IDEvFormParticolare della FAD senza identificazione biometrica (non soggetta a tetto).</summary>
    Public Const IDEvFormParticolareFADSenzaIdentificazioneBiometrica_ODCEC As Integer = 2

    ''' <summary>ODCEC: codice del gruppo materie MEF B6 (maiuscolo, come CodiceGruppoMaterieMEF).</summary>
    Public Const GRUPPO_MEF_B6 As String = "B6"

    ''' <summary>ODCEC: codice del gruppo materie MEF C3.</summary>
    Public Const GRUPPO_MEF_C3 As String = "C3"

    ''' <summary>ODCEC: codice del gruppo materie MEF C4.</summary>
    Public Const GRUPPO_MEF_C4 As String = "C4"

End Module
