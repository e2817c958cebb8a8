''' <summary>
''' Documento di struttura dati
''' </summary>
Public Module modDataStructures

#Region " Dichiarazione struct ed enum"

	''' <summary>Insieme di dati per valorizzare la prima tabella della form dei conteggi di EC</summary>
	Structure DatiEcConteggiAnnualiStruct
		''' <summary>Anno relativo ai crediti certificati
		''' </summary>
		Public Anno As String
		''' <summary>Numero complessivo di crediti ECM di un determinato anno
		''' </summary>
		Public ConteggioCreditiTotali As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno computabili
		''' </summary>
		Public ConteggioCreditiComputabili As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno certificati
		''' </summary>
		Public ConteggioCreditiCertificati As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno autocertificati
		''' </summary>
		Public ConteggioCreditiAutocertificati As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno caratterizzanti
		''' </summary>
		Public ConteggioCreditiObbligatori As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno esentati
		''' </summary>
		Public ConteggioCreditiEsentati As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno esentati caratterizzanti
		''' </summary>
		Public ConteggioCreditiEsentatiObbligatori As Double

		''' <summary>
		''' These counters have no summary. Like every counter here they are Double, so fractional
		''' credit values add up without rounding. CleanData below resets each to zero.
		''' </summary>
		Public ConteggioCreditiComREL As Double
		Public ConteggioCreditiComRLGruppoA As Double
		Public ConteggioCreditiComRLGruppoB As Double
		Public ConteggioCreditiComRLGruppoC As Double
		Public ConteggioCreditiComRLGruppoD As Double
		Public ConteggioCreditiComRLNonCaratterizzanti As Double

		''' <summary>
		''' These course counters are per year like the others. CleanData clears them together with
		''' the totals.
		''' </summary>
		Public ConteggioCreditiCorsiSAF As Double
		Public ConteggioCreditiCorsiOCC As Double

		''' <summary>Inizializza a null i valori contenuti nelle variabili
		''' </summary>
		Public Sub CleanData()
			' These are value types: calling CleanData on a copy, such as a List indexer result or
			' a For Each variable, resets only that copy. Anno becomes Nothing, not an empty
			' string.
			Anno = Nothing
			ConteggioCreditiTotali = 0
			ConteggioCreditiComputabili = 0
			ConteggioCreditiCertificati = 0
			ConteggioCreditiAutocertificati = 0
			ConteggioCreditiObbligatori = 0
			ConteggioCreditiEsentati = 0
			ConteggioCreditiEsentatiObbligatori = 0
			ConteggioCreditiComREL = 0
			ConteggioCreditiComRLGruppoA = 0
			ConteggioCreditiComRLGruppoB = 0
			ConteggioCreditiComRLGruppoC = 0
			ConteggioCreditiComRLGruppoD = 0
			ConteggioCreditiComRLNonCaratterizzanti = 0

			ConteggioCreditiCorsiSAF = 0
			ConteggioCreditiCorsiOCC = 0
		End Sub
	End Structure

	''' <summary>Insieme di dati per valorizzare la prima tabella della form dei conteggi di EC</summary>
	Structure DatiEcConteggiListaRiassuntivaStruct
		''' <summary>Anno relativo ai crediti certificati
		''' </summary>
		Public Anno As String
		''' <summary>Descrizione del riepilogo
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero complessivo di crediti ECM di un determinato anno
		''' </summary>
		Public ConteggioCreditiTotali As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno computabili
		''' </summary>
		Public ConteggioCreditiComputabili As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno certificati
		''' </summary>
		Public ConteggioCreditiCertificati As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno autocertificati
		''' </summary>
		Public ConteggioCreditiAutocertificati As Double
		''' <summary>Numero complessivo di crediti ECM di un determinato anno caratterizzanti
		''' </summary>
		Public ConteggioCreditiObbligatori As Double

		''' <summary>
		''' New already zeroes every field of a structure. CleanData matters when one variable is
		''' reused from row to row, so a year's Descrizione or counts do not carry into the next
		''' row.
		''' </summary>
		Public Sub CleanData()
			Anno = Nothing
			Descrizione = Nothing
			ConteggioCreditiTotali = 0
			ConteggioCreditiComputabili = 0
			ConteggioCreditiCertificati = 0
			ConteggioCreditiAutocertificati = 0
			ConteggioCreditiObbligatori = 0
		End Sub
	End Structure

	''' <summary>Insieme di dati per valorizzare la seconda tabella della form dei conteggi di EC</summary>
	Structure DatiEcDettaglioCreditiCertificatiStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti certificati
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>Tipi di eventi
		''' </summary>
		Public TipoEvento As String
		''' <summary>Descrizione tipologia contatore crediti 
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti caratterizzanti 
		''' </summary>
		Public flgCreditiObbligatori As Boolean
		''' <summary>Numero crediti ECM certificati per evento
		''' </summary>
		Public TotCreditiTotali As Double
		''' <summary>Numero crediti ECM certificati per evento
		''' </summary>
		Public TotCreditiComputabili As Double
		''' <summary>Numero crediti ECM obbligatori (caratterizzanti) certificati per evento
		''' </summary>
		Public TotCreditiObbligatori As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti totali o parziali 
		''' </summary>
		Public flgTotali As Boolean
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione2 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione3 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione4 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione5 As String

		Public Sub CleanData()
			' Assigning Nothing to a DateTime gives DateTime.MinValue, not a null. Code that needs
			' to tell a missing event date apart must test for that value.
			DataEvento = Nothing
			TipoEvento = Nothing
			Descrizione = Nothing
			Crediti = 0
			flgCreditiObbligatori = False
			TotCreditiTotali = 0
			TotCreditiComputabili = 0
			TotCreditiObbligatori = 0
			' The group codes become empty strings, while TipoEvento and Descrizione become
			' Nothing. After a reset, only the codes can be used as strings without a null check.
			codTipoAbilitazione = ""
			codTipoAbilitazione2 = ""
			codTipoAbilitazione3 = ""
			codTipoAbilitazione4 = ""
			codTipoAbilitazione5 = ""
		End Sub
	End Structure
	''' <summary>Insieme di dati per valorizzare la seconda tabella della form dei conteggi di EC + evento particolare</summary>
	Structure DatiEcDettaglioCreditiCertificatiEvParticolariStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti certificati
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>ID Tipo evento particolare
		''' </summary>
		Public IDTipoEventoParticolare As Integer
		''' <summary>Descrizione tipo evento particolare
		''' </summary>
		Public TipoEventoParticolare As String
		''' <summary>Descrizione tipologia contatore crediti 
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti caratterizzanti 
		''' </summary>
		Public flgCreditiObbligatori As Boolean
		''' <summary>Numero crediti ECM certificati per evento
		''' </summary>
		Public TotCreditiTotali As Double
		''' <summary>Numero crediti ECM certificati per evento
		''' </summary>
		Public TotCreditiComputabili As Double
		''' <summary>Numero crediti ECM obbligatori (caratterizzanti) certificati per evento
		''' </summary>
		Public TotCreditiObbligatori As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti totali o parziali 
		''' </summary>
		Public flgTotali As Boolean
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione2 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione3 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione4 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione5 As String

		Public Sub CleanData()
			DataEvento = Nothing
			' CleanData sets -1, but New leaves this field at 0. A test for -1 marks a record as
			' having no special event type only after CleanData has run.
			IDTipoEventoParticolare = -1
			TipoEventoParticolare = Nothing
			Descrizione = Nothing
			Crediti = 0
			flgCreditiObbligatori = False
			TotCreditiTotali = 0
			TotCreditiComputabili = 0
			TotCreditiObbligatori = 0
			' As in the plain structure, the group codes reset to empty strings and the
			' descriptive fields reset to Nothing.
			codTipoAbilitazione = ""
			codTipoAbilitazione2 = ""
			codTipoAbilitazione3 = ""
			codTipoAbilitazione4 = ""
			codTipoAbilitazione5 = ""
		End Sub
	End Structure

	''' <summary>Insieme di dati per valorizzare la terza/quarta tabella della form dei conteggi di EC</summary>
	Structure DatiEcDettaglioCreditiAutocertificatiStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti autocertificati
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>Tipo di evento
		''' </summary>
		Public TipoEvento As String
		''' <summary>Descrizione tipologia contatore crediti
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo ai crediti caratterizzanti
		''' </summary>
		Public flgCreditiObbligatori As Boolean
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public TotCreditiTotali As Double
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public TotCreditiComputabili As Double
		''' <summary>Numero crediti ECM autocertificati obbligatori (caratterizzanti) per evento
		''' </summary>
		Public TotCreditiObbligatori As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti totali o parziali 
		''' </summary>
		Public flgTotali As Boolean
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione2 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione3 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione4 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione5 As String

		Public Sub CleanData()
			' DataEvento becomes DateTime.MinValue here as well, so the reset value never reads as
			' a null date.
			DataEvento = Nothing
			TipoEvento = Nothing
			Descrizione = Nothing
			Crediti = 0
			flgCreditiObbligatori = False
			TotCreditiTotali = 0
			TotCreditiComputabili = 0
			TotCreditiObbligatori = 0
			codTipoAbilitazione = ""
			codTipoAbilitazione2 = ""
			codTipoAbilitazione3 = ""
			codTipoAbilitazione4 = ""
			codTipoAbilitazione5 = ""
		End Sub
	End Structure
	''' <summary>Insieme di dati per valorizzare la terza/quarta tabella della form dei conteggi di EC + evento particolare</summary>
	Structure DatiEcDettaglioCreditiAutocertificatiEvParticolariStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti autocertificati
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>ID Tipo evento particolare
		''' </summary>
		Public IDTipoEventoParticolare As Integer
		''' <summary>Descrizione tipo evento particolare
		''' </summary>
		Public TipoEventoParticolare As String
		''' <summary>Descrizione tipologia contatore crediti
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo ai crediti caratterizzanti
		''' </summary>
		Public flgCreditiObbligatori As Boolean
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public TotCreditiTotali As Double
		''' <summary>Numero crediti ECM autocertificati per evento
		''' </summary>
		Public TotCreditiComputabili As Double
		''' <summary>Numero crediti ECM autocertificati obbligatori (caratterizzanti) per evento
		''' </summary>
		Public TotCreditiObbligatori As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti totali o parziali 
		''' </summary>
		Public flgTotali As Boolean
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione2 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione3 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione4 As String
		''' <summary>Tipo di gruppo al quale fa riferimento la certificazione
		''' </summary>
		Public codTipoAbilitazione5 As String

		Public Sub CleanData()
			DataEvento = Nothing
			' As in the certified variant, -1 appears only after CleanData. A freshly created
			' value still holds 0 here.
			IDTipoEventoParticolare = -1
			TipoEventoParticolare = Nothing
			Descrizione = Nothing
			Crediti = 0
			flgCreditiObbligatori = False
			TotCreditiTotali = 0
			TotCreditiComputabili = 0
			TotCreditiObbligatori = 0
			codTipoAbilitazione = ""
			codTipoAbilitazione2 = ""
			codTipoAbilitazione3 = ""
			codTipoAbilitazione4 = ""
			codTipoAbilitazione5 = ""
		End Sub
	End Structure

	''' <summary>Insieme di dati per valorizzare la sesta tabella della form dei conteggi di EC</summary>
	Structure DatiEcDettaglioCreditiMasterStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti totali
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>
		''' TipoEvento has no summary. It is free text, and CleanData resets it to Nothing like
		''' Descrizione.
		''' </summary>
		Public TipoEvento As String
		''' <summary>Descrizione tipologia contatore crediti
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti caratterizzanti 
		''' </summary>
		Public flgCreditiObbligatori As Boolean
		''' <summary>Numero crediti ECM
		''' </summary>
		Public TotCreditiTotali As Double
		''' <summary>Numero crediti ECM
		''' </summary>
		Public TotCreditiComputabili As Double
		''' <summary>Numero crediti ECM obbligatori (caratterizzanti)
		''' </summary>
		Public TotCreditiObbligatori As Double
		''' <summary>indica che il record relativo al riepilogo dei crediti totali o parziali 
		''' </summary>
		Public flgTotali As Boolean

		Public Sub CleanData()
			DataEvento = Nothing
			TipoEvento = Nothing
			Descrizione = Nothing
			Crediti = 0
			flgCreditiObbligatori = False
			TotCreditiTotali = 0
			TotCreditiComputabili = 0
			TotCreditiObbligatori = 0
		End Sub
	End Structure

	''' <summary>Insieme di dati per valorizzare la tabella relativa ai crediti anullati</summary>
	Structure DatiEcDettaglioCreditiAnnullatiStruct
		''' <summary>Data dell'evento al quale si riferiscono i crediti annullati
		''' </summary>
		Public DataEvento As DateTime
		''' <summary>
		''' TipoEvento and TipoAnnullamento are free text. They are reset to Nothing below, so
		''' readers must expect Nothing after a reset.
		''' </summary>
		Public TipoEvento As String
		Public TipoAnnullamento As String
		''' <summary>Descrizione tipologia contatore crediti
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti
		''' </summary>
		Public Crediti As Double
		''' <summary>indica che il record relativo ai crediti caratterizzanti
		''' </summary>
		Public flgCreditiObbligatori As Boolean

		''' <summary>
		''' This reset covers the date, the three text fields and Crediti. Its DataEvento also
		''' becomes DateTime.MinValue.
		''' </summary>
		Public Sub CleanData()
			DataEvento = Nothing
			TipoEvento = Nothing
			TipoAnnullamento = Nothing
			Descrizione = Nothing
			Crediti = 0
		End Sub

	End Structure

	''' <summary>Insieme di dati per valorizzare la tabella relativa ai crediti esentati</summary>
	Structure DatiEcEsenzioniStruct
		''' <summary>Periodo di esenzione crediti ECM
		''' </summary>
		Public Periodo As String
		''' <summary>Descrizione tipologia contatore crediti
		''' </summary>
		Public Descrizione As String
		''' <summary>Numero crediti esentati per periodo
		''' </summary>
		Public CreditiEsentati As Double
		''' <summary>Numero crediti caratterizzanti esentati per periodo
		''' </summary>
		Public CreditiEsentatiObbligatori As Double

		''' <summary>
		''' Periodo and Descrizione become Nothing, and both exempted counters return to zero, ready
		''' for the next period row.
		''' </summary>
		Public Sub CleanData()
			Periodo = Nothing
			Descrizione = Nothing
			CreditiEsentati = 0
			CreditiEsentatiObbligatori = 0
		End Sub

	End Structure

	''' <summary>Insieme di dati per valorizzare la tabella relativa ai riepiloghi dei crediti EC e le verifiche se sono stati maturati i crediti obbligatori (caratterizzanti) e complessivi</summary>
	Structure DatiEcVerificheStruct
		''' <summary>Periodo ECM a cui riferiscono i crediti
		''' </summary>
		Public Periodo As String
		''' <summary>Descrizione esenzione
		''' </summary>
		Public DescEsentato As String
		''' <summary>Crediti minimi richiesti dal regolamento del Provider (tabella Accreditamento_Options)
		''' </summary>
		Public CreditiMinimiDaRegolamento As Double
		''' <summary>Crediti minimi richiesti dal regolamento obbligatori (CARATTERIZZANTI) (tabella Accreditamento_Options)
		''' </summary>
		Public CreditiObbligatoriMinimiDaRegolamento As Double
		''' <summary>Numero complessivo crediti maturati (per periodo ECM)
		''' </summary>
		Public ConteggioCreditiTotali As Double
		''' <summary>Numero complessivo crediti maturati (per periodo ECM)
		''' </summary>
		Public ConteggioCreditiComputabili As Double
		''' <summary>Contatore crediti certificati
		''' </summary>
		Public ConteggioCreditiCertificati As Double
		''' <summary>Contatore crediti autocertificati
		''' </summary>
		Public ConteggioCreditiAutocertificati As Double
		''' <summary>Numero complessivo crediti obbligatori (caratterizzanti) maturati (per periodo ECM)
		''' </summary>
		Public ConteggioCreditiObbligatori As Double
		''' <summary>Contatore crediti esentati
		''' </summary>
		Public ConteggioCreditiEsentati As Double
		''' <summary>Contatore crediti esentati obbligatori (caratterizzanti)
		''' </summary>
		Public ConteggioCreditiEsentatiObbligatori As Double
		''' <summary>Contatore crediti mancanti rispetto al monte crediti del regolamento (periodo ECM)
		''' </summary>
		Public ConteggioCreditiMancanti As Double
		''' <summary>Contatore crediti mancanti rispetto al monte crediti del regolamento obbligatori (caratterizzanti)(periodo ECM)
		''' </summary>
		Public ConteggioCreditiMancantiSpecifici As Double
		''' <summary>Booleano crediti computabili
		''' </summary>
		Public flgCreditiComputabiliOk As Boolean
		''' <summary>Booleano crediti obbligatori (caratterizzanti)
		''' </summary>
		Public flgCreditiObbligatoriOk As Boolean
		''' <summary>Booleano periodo 
		''' </summary>
		Public flgPeriodoOk As Boolean
		''' <summary>Booleano Complessivo
		''' </summary>
		Public flgVerificaComplessivaOk As Boolean
		''' <summary>Numero crediti specifici SAF da richiedere tramite ODCEC (periodo ECM)
		''' </summary>
		Public _ODCEC_CFP_SAF As Double
		''' <summary>Inizializza le variabili a zero e booleane a FALSE
		''' </summary>
		Public Sub CleanData()
			' Periodo becomes Nothing. A cleaned record therefore belongs to no period until the
			' caller assigns one.
			Periodo = Nothing
			DescEsentato = Nothing
			' The required minimums are cleared together with the counts, so a reused record keeps
			' no rule values from the previous period.
			CreditiMinimiDaRegolamento = 0
			CreditiObbligatoriMinimiDaRegolamento = 0
			ConteggioCreditiTotali = 0
			ConteggioCreditiComputabili = 0
			ConteggioCreditiCertificati = 0
			ConteggioCreditiAutocertificati = 0
			ConteggioCreditiObbligatori = 0
			ConteggioCreditiEsentati = 0
			ConteggioCreditiEsentatiObbligatori = 0
			ConteggioCreditiMancantiSpecifici = 0
			ConteggioCreditiMancanti = 0
			ConteggioCreditiMancantiSpecifici = 0
			' All four check flags start False. A cleaned record reads as failing every check
			' until the verification sets them.
			flgCreditiComputabiliOk = False
			flgCreditiObbligatoriOk = False
			flgPeriodoOk = False
			flgVerificaComplessivaOk = False
			' _ODCEC_CFP_SAF is cleared as well, so a reused record carries no value from an
			' earlier period.
			_ODCEC_CFP_SAF = 0
		End Sub
	End Structure

#End Region

End Module
