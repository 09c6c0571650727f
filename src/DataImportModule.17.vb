Imports Microsoft.VisualBasic.CompilerServices

Partial Module DataImportModule

   Public Sub ExportLedger()
      Cursor.Current = Cursors.WaitCursor
      AppState.ProbePath = StringTable2.awk(857859798)
      Dim Y As System.Data.DataTable = AppState.glf(AppState.ProbePath)
      Dim myPath, dataString As String, myCounter As Integer = 0
      myPath = StringTable2.awk(858370480)
      Try
         AppState.ers(myPath)
         dataString = String.Empty
         Dim tempContext As Long = 1
         Using myWriter As New System.IO.StreamWriter(myPath, True)
            For I As Int32 = 0 To Y.Rows.Count - 1 Step 1
               ' Rows must arrive grouped by context in column 0, since a context that reappears
               ' later starts a new line. tempContext starts at 1, so a first row with another
               ' context writes an empty line first.
               If Y.Rows(I).Item(0) = tempContext Then
                  dataString += StringTable2.awk(858397869) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {Y.Rows(I).Item(1)}, Nothing, Nothing, Nothing)
               Else
                  dataString = LTrim(dataString)
                  myWriter.WriteLine(dataString)
                  ' Leading spaces are trimmed before counting. A line "a b c d" splits into 4
                  ' parts and counts; shorter or empty lines do not.
                  If dataString.Split(" "c).Length > 3 Then myCounter += 1
                  tempContext = Y.Rows(I).Item(0)
                  dataString = StringTable2.awk(858397869) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {Y.Rows(I).Item(1)}, Nothing, Nothing, Nothing)
               End If
               ' No later context change will flush the last row's line, so it is written here.
               If I = Y.Rows.Count - 1 Then
                  dataString = LTrim(dataString)
                  myWriter.WriteLine(dataString)
                  If dataString.Split(" "c).Length > 3 Then myCounter += 1
               End If
            Next
            myWriter.Close()
         End Using
      Catch ex As Exception
         MessageBox.Show(ex.Message)
      Finally
      End Try
      Cursor.Current = Cursors.Default
      ' This also runs after an error or on an empty table, using the count reached so far.
      If myCounter < 501 Then
         AppState.ReadMode = 1711
      End If
   End Sub

   Public Sub ExportLedgerVariant(ByRef e As Short)
      Cursor.Current = Cursors.WaitCursor
      ' Zero selects one source; any other value selects the other.
      If (e) = 0 Then AppState.ProbePath = StringTable2.awk(857864454) Else AppState.ProbePath = StringTable2.awk(857864222)
      Dim Y As System.Data.DataTable = AppState.glf(AppState.ProbePath)
      Dim myPath, dataString As String
      Try
         myPath = StringTable2.awk(857865045)
         AppState.ers(myPath)
         dataString = String.Empty
         Dim tempContext As Long = 1
         Using myWriter As New System.IO.StreamWriter(myPath, True)
            For I As Int32 = 0 To Y.Rows.Count - 1 Step 1
               ' Rows must be grouped the same way as in ExportLedger.
               If Y.Rows(I).Item(0) = tempContext Then
                  dataString += StringTable2.awk(858397869) & Y.Rows(I).Item(1)
               Else
                  dataString = LTrim(dataString)
                  myWriter.WriteLine(dataString)
                  tempContext = Y.Rows(I).Item(0)
                  dataString = StringTable2.awk(858397869) & Y.Rows(I).Item(1)
               End If
               If I = Y.Rows.Count - 1 Then
                  dataString = LTrim(dataString)
                  myWriter.WriteLine(dataString)
               End If
            Next
            myWriter.Close()
         End Using
      Catch ex As Exception
         MessageBox.Show(ex.Message)
      Finally
      End Try
      Cursor.Current = Cursors.Default
   End Sub

End Module
