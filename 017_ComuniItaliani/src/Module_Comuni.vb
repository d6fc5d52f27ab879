''' <summary>
''' Sorts, searches and reports on the shared Comuni array of Comune records. The three Sorta
''' procedures each give Array.Sort a comparer, and Array.Sort reorders Comuni in place. Because of
''' that, an index returned by TrovaComume points to a record in the current order and can point to
''' a different record after any later sort. ListaComuniInRaggio scans every entry, keeps those
''' within the radius and above the population floor, and adds up their population and area. It
''' builds a text list, using AppendAtTab for column layout, and writes everything to Report.txt.
''' </summary>
Module Module_Comuni
    ' ------------------------------------------------------------------------------------
    Friend Sub SortaComuniPerNome()
        ' The full chain of tie-breakers in each comparer gives a fixed order even though
        ' Array.Sort does not keep equal items in place.
        System.Array.Sort(Comuni, AddressOf SortPerNome)
    End Sub
    ' ------------------------------------------------------------------------------------
    Friend Sub SortaComuniPerAbitanti()
        ' Sorts by population with the largest first, then by name, province and region ascending,
        ' then by area with the largest first.
        System.Array.Sort(Comuni, AddressOf SortPerAbitanti)
    End Sub
    ' ------------------------------------------------------------------------------------
    Friend Sub SortaComuniPerSuperfice()
        ' Sorts by area with the largest first, then by population with the largest first, then by
        ' name, province and region ascending.
        System.Array.Sort(Comuni, AddressOf SortPerSuperfice)
    End Sub
    ' ------------------------------------------------------------------------------------
    Private Function SortPerNome(ByVal c1 As Comune, ByVal c2 As Comune) As Integer
        ' String > and < follow the module's Option Compare setting, which is Binary unless set
        ' otherwise, so case and accents affect the order.
        If c1.Nome > c2.Nome Then Return 1
        If c1.Nome < c2.Nome Then Return -1
        If c1.Provincia > c2.Provincia Then Return 1
        If c1.Provincia < c2.Provincia Then Return -1
        If c1.Regione > c2.Regione Then Return 1
        If c1.Regione < c2.Regione Then Return -1
        If c1.Superfice > c2.Superfice Then Return 1
        If c1.Superfice < c2.Superfice Then Return -1
        If c1.Abitanti > c2.Abitanti Then Return 1
        If c1.Abitanti < c2.Abitanti Then Return -1
        ' Zero comes back only when all five fields are equal, so only fully identical records can
        ' end up in either order.
        Return 0
    End Function
    ' ------------------------------------------------------------------------------------
    Private Function SortPerAbitanti(ByVal c1 As Comune, ByVal c2 As Comune) As Integer
        ' The signs are swapped to give descending order: 5000 against 3000 returns -1, so 5000 is
        ' placed first.
        If c1.Abitanti < c2.Abitanti Then Return 1
        If c1.Abitanti > c2.Abitanti Then Return -1
        If c1.Nome > c2.Nome Then Return 1
        If c1.Nome < c2.Nome Then Return -1
        If c1.Provincia > c2.Provincia Then Return 1
        If c1.Provincia < c2.Provincia Then Return -1
        If c1.Regione > c2.Regione Then Return 1
        If c1.Regione < c2.Regione Then Return -1
        If c1.Superfice < c2.Superfice Then Return 1
        If c1.Superfice > c2.Superfice Then Return -1
        Return 0
    End Function
    ' ------------------------------------------------------------------------------------
    Private Function SortPerSuperfice(ByVal c1 As Comune, ByVal c2 As Comune) As Integer
        ' Largest area first, with population as the first tie-breaker.
        If c1.Superfice < c2.Superfice Then Return 1
        If c1.Superfice > c2.Superfice Then Return -1
        If c1.Abitanti < c2.Abitanti Then Return 1
        If c1.Abitanti > c2.Abitanti Then Return -1
        If c1.Nome > c2.Nome Then Return 1
        If c1.Nome < c2.Nome Then Return -1
        If c1.Provincia > c2.Provincia Then Return 1
        If c1.Provincia < c2.Provincia Then Return -1
        If c1.Regione > c2.Regione Then Return 1
        If c1.Regione < c2.Regione Then Return -1
        Return 0
    End Function
    ' ------------------------------------------------------------------------------------
    Friend Function TrovaComume(ByVal Nome As String) As Integer
        ' Only the query is uppercased, and Nome is compared with = as stored, so a match needs
        ' the stored name to be uppercase already.
        Nome = UCase(Nome)
        ' This is a linear scan where the first match wins. With duplicate names, which record is
        ' found depends on the last sort. An empty array gives UBound -1, so the loop is skipped.
        For i As Integer = 0 To UBound(Comuni)
            If Comuni(i).Nome = Nome Then Return i
        Next
        ' -1 means not found, and callers must check for it before indexing Comuni.
        Return -1
    End Function
    ' ------------------------------------------------------------------------------------
    Friend Sub ListaComuniInRaggio(ByVal ComuneCentrale As Comune, ByVal RaggioMetri As Integer, ByVal AbitantiMinimi As Integer, ByVal MultiRiga As Boolean, ByVal ConDati As Boolean)
        ' If the central municipality is itself in Comuni, its distance is 0, so with any positive
        ' radius it is counted in the list and the totals.
        Dim Latitude As Single = ComuneCentrale.Lat
        Dim Longitude As Single = ComuneCentrale.Lon
        Dim n As Integer = 0
        Dim abitanti As Integer = 0
        Dim lista As String = ""
        Dim superfice As Integer = 0
        For idx As Integer = 0 To UBound(Comuni)
            ' Distance must be strictly less than the radius, so a municipality exactly on the
            ' boundary is left out.
            If Funzioni.GetDistanceInMeters(Latitude, Longitude, Comuni(idx).Lat, Comuni(idx).Lon) < RaggioMetri Then
                If Comuni(idx).Abitanti >= AbitantiMinimi Then
                    If MultiRiga Then
                        Dim s As String = Comuni(idx).Nome
                        If ConDati Then
                            ' Tab values are absolute columns from the start of the line, so a
                            ' long earlier field pushes later ones along through the single-space
                            ' fallback.
                            AppendAtTab(s, "Provincia: " & Comuni(idx).Provincia, 35)
                            AppendAtTab(s, "Regione: " & Comuni(idx).Regione, 50)
                            AppendAtTab(s, "Abitanti: " & Comuni(idx).Abitanti.ToString, 65)
                            ' Area is stored in hectares, and 100 ha equal 1 km². Integer division
                            ' truncates, for example 2550 ha gives 25.
                            AppendAtTab(s, "Superfice: " & (Comuni(idx).Superfice \ 100).ToString, 85)
                        End If
                        ' Multi-line mode puts one municipality per line. Single-line mode
                        ' separates names with three spaces.
                        lista &= s & vbCrLf
                    Else
                        lista &= Comuni(idx).Nome & "   "
                    End If
                    ' Totals are kept in hectares and converted only when written.
                    abitanti += Comuni(idx).Abitanti
                    superfice += Comuni(idx).Superfice
                    n += 1
                End If
            End If
        Next
        ' Overwrites Report.txt on every call.
        Dim pth As String = Application.StartupPath & "\" & "Report.txt"
        Dim Fp As System.IO.StreamWriter = System.IO.File.CreateText(pth)
        Fp.WriteLine("")
        Fp.WriteLine(" Comune base: " & ComuneCentrale.Nome)
        Fp.WriteLine(" Num. comuni: " & n.ToString)
        ' Integer division truncates, for example 15500 m is shown as 15.
        Fp.WriteLine("   Raggio Km: " & (RaggioMetri \ 1000).ToString)
        Fp.WriteLine("    Abitanti: " & abitanti.ToString)
        ' Converting the total once truncates less than converting each item: 2550 + 2550 ha gives
        ' 5100, shown as 51, where converting each item would give 25 + 25 = 50.
        Fp.WriteLine("Superfice Km: " & (superfice \ 100).ToString)
        Fp.WriteLine("")
        ' Single-line mode leaves three trailing spaces. Multi-line mode ends with vbCrLf, so
        ' WriteLine adds a blank line after it.
        Fp.WriteLine(lista)
        Fp.Close()
    End Sub
    ' ------------------------------------------------------------------------------------
    Private Sub AppendAtTab(ByRef str1 As String, ByVal str2 As String, ByVal tab As Integer)
        ' Pads so str2 starts at column tab. For example, "ROMA" with tab 35 gets 31 spaces. If
        ' str1 already reaches or passes the column, a single space is added instead.
        Dim n As Integer = Math.Max(0, tab - str1.Length)
        ' str1 is ByRef, so the caller's string grows with each call.
        If n > 0 Then str1 &= StrDup(n, " ") & str2 Else str1 &= " " & str2
    End Sub

End Module
