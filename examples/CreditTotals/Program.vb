' Example for a caller of the library: the credits of a sample person of the training database over a period,
' through clsComputeCreditsCreator. The database is made from stubs/AlboDb/AlboDb.sql (copied next to the program)
' in a temporary file; the Jet stand-in (stubs/OleDb) opens it.
'   mono CreditTotals.exe [order person fromYear toYear [group [regulation]]]     (default: ING 1 2021 2023)
Imports System.Collections
Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports IXVEBEX
Imports Mono.Data.Sqlite

Module Program
    Function Main(ByVal args As String()) As Integer
        ' The library reads and writes dates as the Italian Windows it was written for does (dd/MM/yyyy).
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        ErrorLog.ShowDialogs = False
        ' Fewer than four arguments drop them all for the defaults: "ING 1" still runs ING 1 2021
        ' 2023.
        Dim a As String() = If(args.Length >= 4, args, {"ING", "1", "2021", "2023"})
        Dim order As String = a(0), person As Integer = CInt(a(1)), fromYear As Integer = CInt(a(2)), toYear As Integer = CInt(a(3))
        ' A missing group or regulation is 0. CInt throws on non-numeric text.
        Dim group As Integer = If(a.Length > 4, CInt(a(4)), 0), regulation As Integer = If(a.Length > 5, CInt(a(5)), 0)

        ' A fresh name for each run keeps parallel runs apart. The log goes beside it with the
        ' extension .log.
        Dim file As String = Path.Combine(Path.GetTempPath(), "AlboDb-" & Guid.NewGuid.ToString("N") & ".mdb")
        ErrorLog.AddLogFile(Path.ChangeExtension(file, ".log"))
        ' SQLite creates the file on open, and the whole script runs as a single command.
        Using db As New SqliteConnection("Data Source=" & file)
            db.Open()
            Using cmd As New SqliteCommand(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlboDb.sql")), db)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' The Try starts only once the file exists, so Finally always deletes it, also on the
        ' early Return 1. The .log file is kept.
        Try
            Using conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
                conn.Open()
                ' The period runs from the first day of fromYear to the last day of toYear: with
                ' the defaults, 1 January 2021 to 31 December 2023.
                Dim credits As clsComputeCredits = clsComputeCreditsCreator.Instance.CreateComputeCredits(order, conn, person, New Date(fromYear, 1, 1), New Date(toYear, 12, 31), Nothing, Nothing, regulation)
                If credits Is Nothing Then
                    Console.WriteLine("No credit computation for the order " & order & ".")
                    Return 1
                End If
                ' The group is set before the two counts run, and the totals are printed only
                ' after both.
                credits.IDVingoloGruppoAnni = group
                credits.ConteggioComplessivoPeriodo()
                credits.ConteggiVerifiche(fromYear)

                Console.WriteLine("{0} {1} {2} ({3}), {4}, {5}-{6}", credits.Titolo, credits.Cognome, credits.Nome, credits.CodiceFiscale, order, fromYear, toYear)
                Console.WriteLine("  credits in the period     {0,6}", credits.TotCreditiPeriodo)
                Console.WriteLine("  computable                {0,6}", credits.TotCreditiComputabili)
                Console.WriteLine("  certified                 {0,6}", credits.TotCreditiCertificati)
                Console.WriteLine("  self-certified            {0,6}", credits.TotCreditiAutocertificati)
                Console.WriteLine("  mandatory subjects        {0,6}", credits.TotCreditiObbl)
                Console.WriteLine("  exempted                  {0,6}", credits.TotCreditiEsentati)
                Console.WriteLine("  cancelled                 {0,6}", credits.TotCreditiAnnullati)
                Console.WriteLine("  credited events           {0,6}", credits.TotAccrediti)
                Console.WriteLine("  verifications: period, total, computable, exempted, missing, ok")
                ' Keys are sorted so the output is the same from run to run; the cast requires
                ' every key to be a String.
                For Each key As String In credits.DatiVerifiche.Keys.Cast(Of String).OrderBy(Function(k) k)
                    Dim v As modDataStructures.DatiEcVerificheStruct = credits.DatiVerifiche(key)
                    Console.WriteLine("    {0,-20} {1,6} {2,6} {3,6} {4,6}  {5}", key, v.ConteggioCreditiTotali, v.ConteggioCreditiComputabili,
                                      v.ConteggioCreditiEsentati, v.ConteggioCreditiMancanti, If(v.flgPeriodoOk, "yes", "no"))
                Next
            End Using
        Finally
            IO.File.Delete(file)
        End Try
        ' 0 means the counts were printed; 1 means the order has no computation.
        Return 0
    End Function
End Module
