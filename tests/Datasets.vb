' Writes a small planning dataset as an SQLite file, as the stand-in for the Jet provider reads it.
' Each name, such as "2017 Core", is a scenario of the year it starts with and gets one chunk of
' 712 zones in zone order. Every number is Value(zone, column, year), so a test can recompute it.
Module Datasets
    Function Value(zone As Integer, column As Integer, year As Integer) As Double
        Return (year - 2000) * 1000 + zone + column / 1000
    End Function

    Function MakeDataset(ParamArray names As String()) As String
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "STEP " & String.Join(" and ", names) & ".mdb")
        IO.File.Delete(file)
        Dim zones = Enumerable.Range(1, 712)
        Using db As New SqliteConnection("Data Source=" & file)
            db.Open()
            Using changes = db.BeginTransaction()
                Table(db, "PlanningData", From name In names, zone In zones Select Enumerable.Range(0, 86).Select(
                    Function(c) If(c = 4, Val(name), If(c = 5, name, CObj(Value(zone, c, Val(name)))))).ToArray())
                Table(db, "Version", {Enumerable.Range(0, 8).Select(Function(c) CObj("Version " & c)).ToArray()})
                For Each base In {"Base_Prod", "Base_Attr"}
                    Table(db, base, zones.Select(Function(zone) Enumerable.Range(0, 130).Select(Function(c) CObj(Value(zone, c, 2000))).ToArray()))
                Next
                changes.Commit()
            End Using
        End Using
        Return file
    End Function

    ' A copy of the working folder's Help and Planning Data in the temp folder, so that a test can
    ' change the split tables. A form made while it is the current folder reads from it.
    Function WorkingFolder(name As String) As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), name)
        For Each part In {"Help", "Planning Data"}
            FileIO.FileSystem.CopyDirectory(part, IO.Path.Combine(folder, part), True)
        Next
        Return folder
    End Function

    ' The paths of the files this process holds open.
    Function OpenFiles() As String
        Return String.Join(vbLf, IO.Directory.GetFiles("/proc/self/fd").Select(Function(fd) New Mono.Unix.UnixSymbolicLinkInfo(fd).ContentsPath))
    End Function

    ' The values go in as parameters, in column order (c0, c1 and so on).
    Private Sub Table(db As SqliteConnection, name As String, rows As IEnumerable(Of Object()))
        Dim columns = Enumerable.Range(0, rows.First().Length).Select(Function(c) "c" & c).ToArray()
        Using create As New SqliteCommand("Create Table [" & name & "] (" & String.Join(", ", columns) & ");", db)
            create.ExecuteNonQuery()
        End Using
        Using insert As New SqliteCommand("Insert Into [" & name & "] Values (" & String.Join(", ", columns.Select(Function(c) "?")) & ");", db)
            insert.Parameters.AddRange(columns.Select(Function(c) New SqliteParameter()).ToArray())
            For Each row In rows
                For c = 0 To row.Length - 1
                    insert.Parameters(c).Value = row(c)
                Next
                insert.ExecuteNonQuery()
            Next
        End Using
    End Sub
End Module
