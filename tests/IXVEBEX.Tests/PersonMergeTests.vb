''' <summary>AnagraficheDoppieUtils on the training database: a person entered twice is merged into the other.</summary>
Public Class PersonMergeTests

    <Fact>
    Public Sub Duplicate_IsFoundByFiscalCode_ItsRowsMoveToTheOther_AndItIsDeleted()
        Using db As New TrainingDatabase
            Dim dup = db.AddPerson("ING")
            db.AddCredit(dup, #3/15/2021#, 20)
            ' The duplicate gets a row in each table the merge must handle: the lesson detail
            ' here, tables keyed by IDPersona below, and tables keyed by ID after them.
            db.Exec("INSERT INTO LezioniPresenzeDettaglio (IDLezioneDettaglio, IDLezione, IDEdizione, IDPersona) VALUES (1, 1, 1, ?)", dup)
            For Each t In {"MasterIscritti", "ServiziIscritti", "SpedizioniDestinatariMailFax", "Mailing"}
                db.Exec("INSERT INTO " & t & " (IDPersona) VALUES (?)", dup)
            Next
            For Each t In {"AltriDati", "EMail", "Indirizzi"}
                db.Exec("INSERT INTO " & t & " (ID) VALUES (?)", dup)
            Next
            Dim merge As New AnagraficheDoppieUtils(db.Connection)
            ' The lookup ignores surrounding spaces and letter case, so a lowercase padded code
            ' still finds the duplicate. An unknown code gives -1.
            Assert.Equal(dup, merge.GetIDPersonaByCodFisc(" prvprs80a01a794x "))
            Assert.Equal(-1, merge.GetIDPersonaByCodFisc("XXXXXX00X00X000X"))
            Assert.False(merge.IsOrphanRecord(dup))

            ' Both reports are joined so that one check catches any exception text from either
            ' step.
            Dim report = merge.TransfertDataPerson(dup, 1) & merge.DeletePerson(dup)
            Assert.DoesNotContain("Exception", report)
            Assert.Contains("Eliminati da Tabella Persone 1 record.", report)
            ' Init runs before the checks that follow the deletion. The duplicate must now be an
            ' orphan while person 1 is not, and its fiscal code must no longer resolve.
            merge.Init()
            Assert.True(merge.IsOrphanRecord(dup))
            Assert.False(merge.IsOrphanRecord(1))
            Assert.Equal(-1, merge.GetIDPersonaByCodFisc("PRVPRS80A01A794X"))
            ' The duplicate's MasterIscritti row now belongs to person 1, so exactly one row is
            ' counted for it.
            Assert.Equal(1, CInt(SQLUtils.ExecSqlScalar("SELECT Count(*) FROM MasterIscritti WHERE IDPersona = 1", db.Connection)))
        End Using
    End Sub
End Class
