Imports JRO

Module mdb

    ' Will compact and repair the Microsoft Access file that contains all mission information.
    ' This should be done following an update just in case the index wasn't properly deleted
    ' or some other mishap has occured which causes some of the information in the database
    ' or its indexes to get jumbled.  It won't fix a corrupt database, but the purpose of the
    ' database is only to catalog the files and this can be accomplished post-update by
    ' deleting the database and letting the program recreate it.  It is more important to
    ' compact and repair as this makes queries faster.
    Public Sub CompactAndRepair()

        Dim jro As New JetEngine
        Dim OldDB As String = MDBFile.Replace("TFMM.mdb", "TFMM_OLD.mdb")

        ' CompactDatabase writes a new file at the original name, so the original is moved aside
        ' first; the destination must not exist when compaction starts.
        IO.File.Move(MDBFile, OldDB)

        jro.CompactDatabase(MDBConn.ConnectionString.Replace("TFMM.mdb", "TFMM_OLD.mdb"), MDBConn.ConnectionString)

        jro = Nothing

        ' The old copy is removed only after compaction returns; if compaction throws,
        ' TFMM_OLD.mdb is left on disk.
        IO.File.Delete(OldDB)

    End Sub

End Module
