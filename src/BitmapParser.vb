Imports System.Text

''' <summary>
''' Converts a rendered glyph bitmap into a PLC structured text VAR_GLOBAL byte-array
''' declaration on a worker thread. Each job is kept in fields, so one instance must not run two
''' parses at the same time.
''' </summary>
Public Class BitmapParser


    Private _bmp As Bitmap
    Private _outText As String
    Private _genInfo As GeneratorInfo
    Private _IECArrayElemCounter As Integer
    Private _callback As ParsingCompletedDelegate

    ''' <summary>
    ''' The callback runs on the parsing thread, not on the UI thread.
    ''' </summary>
    Public Delegate Sub ParsingCompletedDelegate(result As String)  'delegato per il callback al termine di esecuzione  del thread di parsing

    Public Sub New()

    End Sub

    Public ReadOnly Property GenInfo As GeneratorInfo
        Get
            Return _genInfo
        End Get
    End Property


    ''' <summary>
    ''' Subsets and ranges are walked in the same order as in AddHeader, AddOffsetTable and the
    ''' renderer's layout. That keeps the nth code, the nth offset and the nth glyph block
    ''' pointing at the same character.
    ''' </summary>
    Private Sub ParseBitmap(Optional prefix As String = "")
        Dim cellOffset As Point
        Dim sb As StringBuilder
        Dim i, j, k As Integer
        _outText = Nothing
        Try

            With _genInfo

                'test bitmap con dimensioni nominali
                'test bitmap
                If _bmp.Height Mod .CellSize.Height <> 0 Then
                    ' On a size mismatch nothing is written to _outText, and the callback
                    ' receives Nothing.
                    MsgBox(My.Resources.BitmapHeight, MsgBoxStyle.Critical)
                    Return
                End If

                If _bmp.Width Mod .CellSize.Width <> 0 Then
                    MsgBox(My.Resources.BitmapWidth, MsgBoxStyle.Critical)
                    Return
                End If

                sb = New StringBuilder   'new blank string

                If Not String.IsNullOrEmpty(prefix) Then
                    sb.AppendFormat("(* {0} *)", prefix)
                    sb.AppendLine()
                    sb.AppendLine()
                End If

                'conta le posizioni nell'array di bytes e conserva il valore nella proprietà _IECArrayElemCounter
                'per calcolare i valori da passare alla funzione FixHeader
                _IECArrayElemCounter = 0
                ' AddHeader, the offset table and the glyph data all add to
                ' _IECArrayElemCounter. It is reset just before this call so FixHeader sizes
                ' the array from this run only.
                Call AddHeader(sb)

                If .EmbeddedMap Then
                    ' The offset table must sit between the header and the glyph data, because
                    ' its offsets start at 0 for the first character's block.
                    Call AddOffsetTable(sb)

                End If

                For i = 0 To .SelectedSubsets.Count - 1
                    If .DrawUnmanagedChars Then
                        ParseSubset(sb, cellOffset, .SelectedSubsets(i).LowestCell, .SelectedSubsets(i).HighestCell, _genInfo.Proportional)
                    Else
                        For j = 0 To .SelectedSubsets(i).CharSet.Count - 1
                            ParseSubset(sb, cellOffset, .SelectedSubsets(i).CharSet(j).low, .SelectedSubsets(i).CharSet(j).high, _genInfo.Proportional)
                        Next
                    End If

                    ' Each subset starts at column 0 of a new cell row, the same as the
                    ' renderer. Wrapping inside a subset is handled in ParseSubset.
                    cellOffset.X = 0
                    cellOffset.Y += .CellSize.Height
                Next

                ' A structured text initializer list must end with ';' instead of a trailing
                ' comma. The backward scan takes the last comma in the text, which is the
                ' separator after the final data byte.
                For k = sb.Length - 1 To 0 Step -1
                    If sb(k) = ","c Then
                        sb(k) = ";"c
                        Exit For
                    End If
                Next k

                sb.Append("END_VAR")
                sb.AppendLine()

                ' Only proportional mode still holds the placeholder here. Now that every byte
                ' has been counted, its bound can be filled in.
                Call FixHeader(sb)


                _outText = sb.ToString()


            End With


        Catch ex As Threading.ThreadAbortException
        Catch ex As Exception
            ' Other errors are reported here, and the callback still runs, with Nothing. An
            ' abort is caught above without a message, but the runtime rethrows it, so no
            ' callback follows.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the proportional-mode placeholder with the real declaration. Example: 250
    ''' counted bytes give ARRAY[ 0..249 ]. The placeholder text must match the one AddHeader
    ''' writes exactly.
    ''' </summary>
    Private Sub FixHeader(sb As StringBuilder)
        Dim srcStr As String
        Dim dstr As String = ""
        With _genInfo

            If .Proportional Then

                srcStr = "{0}_{1}x{2} : ARRAY[ 0..{3} ] OF USINT :="
                dstr = String.Format(srcStr, _genInfo.FntInfo.Fontname.Replace(" ", ""), .NominalCharWidth, .CellSize.Height, _IECArrayElemCounter - 1)


                sb.Replace("$$HEADER_TO_BE_REPLACED$$", dstr)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Emits one block per character, from low to high inclusive. offset is ByRef so the cell
    ''' position carries over between ranges and subsets.
    ''' </summary>
    Private Sub ParseSubset(sb As StringBuilder, ByRef offset As Point, low As Integer, high As Integer, proportionalflag As Boolean)
        Dim measure As New CCharMeasure(_genInfo.FntInfo.Font)  'questo oggetto si usa per stimare la dimensione dei caratteri
        Dim i As Integer
        Dim charWidth As Integer

        For i = low To high
            sb.AppendFormat("(* carattere ""{0}"", dec: {1}, hex: 0x{2} *)", ChrW(i), i, Hex(i))
            sb.AppendLine()

            ' Wraps to the next cell row once the row is full. The renderer makes the same
            ' test before drawing, so both sides agree on every cell position.
            If offset.X >= _bmp.Width Then
                offset.X = 0
                offset.Y += _genInfo.CellSize.Height
            End If
            'effettua il parsing della cella in esame
            ' genero le coordinate del riquadro del carattere


            'stimo la dimensione del carattere
            'e riposiziono l'offset
            If proportionalflag Then
                With _genInfo
                    charWidth = CellCharWidth(measure, ChrW(i))


                    sb.AppendFormat("(* Larghezza carattere = {0}px *)", charWidth)
                    sb.AppendLine()

                    ' In proportional mode each character block begins with its width byte,
                    ' and that byte is counted like the data bytes.
                    sb.Append("16#")
                    sb.AppendFormat("{0:X2}", charWidth)
                    sb.Append(", ")

                    sb.AppendLine()
                End With

                _IECArrayElemCounter += 1

            End If

            ' In fixed mode charWidth is not set here, and ParseChar ignores it.
            ParseChar(ChrW(i), charWidth, sb, offset.X, offset.Y, proportionalflag)

            sb.Append("(* fine carattere *)")
            sb.AppendLine()

            sb.AppendLine()
            offset.X += _genInfo.CellSize.Width
        Next i

    End Sub

    ''' <summary>
    ''' A measured width larger than the cell is cut to the cell, because the bitmap only holds
    ''' CellSize.Width columns per character. The glyph data and the offset table both use it.
    ''' </summary>
    Private Function CellCharWidth(measure As CCharMeasure, c As Char) As Integer
        Return Math.Min(measure.GetCharSize(c).Width, _genInfo.CellSize.Width)
    End Function

    ''' <summary>
    ''' Writes the cell as horizontal bands 8 pixels tall: one byte per column, bands from top
    ''' to bottom. Example: a 10x16 cell gives 2 bands of 10 bytes, or 2 bands of 6 bytes in
    ''' proportional mode with width 6. CellSize.Height is expected to be a multiple of 8,
    ''' matching the band count written in the header.
    ''' </summary>
    Private Sub ParseChar(c As Char, cWidth As Integer, sb As StringBuilder, ByRef xOffset As Integer, ByRef yOffset As Integer, parseProportional As Boolean)
        With _genInfo
            Dim bvalue As Integer
            Dim xAbsPos, yAbsPos As Integer
            Dim xrelpos As Integer


            For yAbsPos = yOffset To yOffset + .CellSize.Height - 1 Step 8
                For xAbsPos = xOffset To xOffset + .CellSize.Width - 1
                    bvalue = GetPixelBlockValue(xAbsPos, yAbsPos)
                    xrelpos = xAbsPos - xOffset

                    ' Only proportional output adds to the element counter. Fixed mode is
                    ' sized by the formula in AddHeader.
                    If parseProportional Then
                        ' Columns at or beyond the glyph width are dropped, which is what
                        ' makes the data proportional.
                        If xrelpos < cWidth Then
                            sb.Append("16#")
                            sb.AppendFormat("{0:X2}", bvalue)
                            sb.Append(", ")
                            _IECArrayElemCounter += 1
                        End If

                    Else
                        sb.Append("16#")
                        sb.AppendFormat("{0:X2}", bvalue)
                        sb.Append(", ")

                    End If
                Next

                sb.AppendLine()

            Next yAbsPos

        End With
    End Sub

    ''' <summary>
    ''' Bit n is the pixel n rows below (x, y), so the top pixel is the least significant bit.
    ''' Example: with only the top and bottom pixels black the value is 1 + 128 = 16#81.
    ''' </summary>
    Private Function GetPixelBlockValue(x As Integer, y As Integer) As Integer

        'Restituisce il valore del blocco rappresentato dai 8 pixel di cui x,y rappresenta le coordinate per l'angolo in alto a sinistra
        Return IsPixelOn(x, y, 0) * 1 + IsPixelOn(x, y, 1) * 2 + IsPixelOn(x, y, 2) * 4 + IsPixelOn(x, y, 3) * 8 + IsPixelOn(x, y, 4) * 16 + IsPixelOn(x, y, 5) * 32 + IsPixelOn(x, y, 6) * 64 + IsPixelOn(x, y, 7) * 128


    End Function

    Private Function IsPixelOn(x As Integer, y As Integer, yOffset As Integer) As Integer
        Try
            ' Only an exact match counts as on. Any other colour, including the renderer's
            ' coloured backgrounds, reads as 0.
            If _bmp.GetPixel(x, y + yOffset).ToArgb() = Color.Black.ToArgb() Then   'è un pixel nero
                Return 1
            Else
                Return 0
            End If


        Catch ex As Threading.ThreadAbortException
            ' An abort, from a new render or parse, is no error: the runtime rethrows it.
        Catch ex As Exception
            ' End terminates the whole application after the message, for example when a
            ' coordinate lies outside the bitmap.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End
        End Try
    End Function

    ''' <summary>
    ''' The bitmap is read from the new thread, so the caller should not use it until the
    ''' callback arrives. The returned thread can be joined or aborted.
    ''' </summary>
    Public Function ParseBitmapAsync(bmp As Bitmap, genInfo As GeneratorInfo, callback As ParsingCompletedDelegate) As Threading.Thread
        _callback = callback
        _bmp = bmp
        _genInfo = genInfo

        'creaiamo un nuovo thread per la funzione di parsing
        Dim t As New Threading.Thread(AddressOf ParseBitmapInternal)
        t.Start()
        Return t
    End Function

    Private Sub ParseBitmapInternal()
        ParseBitmap()
        If _callback IsNot Nothing Then
            _callback(_outText)
            ' The callback is dropped after one use; each ParseBitmapAsync call sets it again.
            _callback = Nothing

        End If
    End Sub

    'metodo per l'aggiunta dell'intestazione
    'l'intestazione è costituita da 2 parti
    'la prima parte è un commento che descrive come è stato generato il font
    'la seconda parte determina come dovrà essere decodificato il font in formato bitmap

    Private Sub AddHeader(sb As StringBuilder)
        ' Byte layout after the comment block: flags (1), nominal width and cell height (2),
        ' character count high byte first (2), bands per cell (1), then one two-byte code per
        ' character, high byte first. That totals 6 + 2 × charCount elements.
        Dim charCount As Integer
        Dim subsetIndex As Integer
        Dim j, k As Integer
        With _genInfo

            charCount = .SelectedSubsets.GetCharCount(.DrawUnmanagedChars)

            sb.AppendLine("(*")
            sb.AppendFormat("Name = ""{0}""", .FntInfo.Fontname)
            sb.AppendLine()
            sb.AppendFormat("Size = {0}", .FntInfo.FontSize)
            sb.AppendLine()
            sb.AppendFormat("Style = {0}", .FntInfo.FontStyle)
            sb.AppendLine()
            sb.AppendFormat("Proportional = {0}", .Proportional)
            sb.AppendLine()
            sb.AppendFormat("Embedded Map = {0}", .EmbeddedMap)
            sb.AppendLine()
            If .ManualVertAlign Then
                sb.AppendFormat("Manual vert margin = {0}", .VertMargin)
                sb.AppendLine()
            End If
            sb.AppendLine()
            sb.AppendLine()
            sb.AppendLine("Subsets: ")
            For subsetIndex = 0 To .SelectedSubsets.Count - 1

                sb.AppendFormat(vbTab & "- {0} ", .SelectedSubsets(subsetIndex).Description)
                sb.AppendLine()

            Next
            sb.AppendLine("*)")
            sb.AppendLine()

            sb.AppendLine("VAR_GLOBAL")


            If Not .Proportional Then
                Dim offset As Integer 'dimensione campo variabile
                If .EmbeddedMap Then
                    offset = 4  'se è presente la tabella degli offset occorrono ulteriori 4 byte
                Else
                    offset = 0
                End If
                ' In fixed mode the size is known up front. It is 6 header bytes plus, for
                ' each character, 2 code bytes, 4 offset bytes when the map is embedded, and
                ' Height/8 × Width data bytes. Example: 10 characters in 8x16 cells without a
                ' map give 6 + (2 + 2 × 8) × 10 = 186, so ARRAY[ 0..185 ].
                sb.AppendFormat("{0}_{1}x{2} : ARRAY[ 0..{3} ] OF USINT :=", _genInfo.FntInfo.Fontname.Replace(" ", ""), .NominalCharWidth, .CellSize.Height, 6.0 + ((2 + offset) + .CellSize.Height / 8.0 * .CellSize.Width) * charCount - 1)

            Else

                ' The proportional size depends on measured widths, so a placeholder line is
                ' written now and FixHeader replaces it once all bytes are counted.
                sb.AppendLine("$$HEADER_TO_BE_REPLACED$$")
            End If


            sb.AppendLine()

            ' Format flag: 16#FD is proportional with map, 16#FF proportional only, 16#FE map
            ' only, 16#00 neither.
            If .Proportional And .EmbeddedMap Then
                sb.AppendLine(vbTab & "16#FD,")
            ElseIf .Proportional Then
                sb.AppendLine(vbTab & "16#FF,")
            ElseIf .EmbeddedMap Then
                sb.AppendLine(vbTab & "16#FE,")
            Else
                sb.AppendLine(vbTab & "16#00,")
            End If

            _IECArrayElemCounter += 1

            'riga 3: dimensione del carattere nominale e dimensione massima
            sb.AppendFormat(vbTab & "16#{0:X2}, 16#{1:X2},", .NominalCharWidth, .CellSize.Height)
            ' Both values above must fit in one USINT (0–255). {0:X2} only sets a minimum of
            ' two digits and does not truncate.
            sb.AppendLine()

            _IECArrayElemCounter += 2

            'riga 4: numero di caratteri inclusi nel font
            Dim countBytes As Byte()
            countBytes = BitConverter.GetBytes(charCount)
            ' BitConverter is little-endian on Windows, so index 1 is the high byte. Only the
            ' low 16 bits of the count are written. Example: 300 characters give 16#01, 16#2C.
            sb.AppendFormat(vbTab & "16#{0:X2}, 16#{1:X2},", countBytes(1), countBytes(0))
            sb.AppendLine()

            _IECArrayElemCounter += 2

            'riga 5: divisore della dimensione dei singoli simboli/8
            sb.AppendFormat(vbTab & "16#{0:X2},", CInt(.CellSize.Height / 8.0))
            sb.AppendLine()
            _IECArrayElemCounter += 1

            ' Codes are listed in the glyph data's range order, two bytes each with the high
            ' byte first. Example: 'A' (65) gives 16#00, 16#41.
            For subsetIndex = 0 To .SelectedSubsets.Count - 1
                If .DrawUnmanagedChars Then
                    Dim codeBytes As Byte()

                    For j = .SelectedSubsets(subsetIndex).LowestCell To .SelectedSubsets(subsetIndex).HighestCell
                        codeBytes = BitConverter.GetBytes(j)
                        sb.AppendFormat(vbTab & "16#{0:X2} , 16#{1:X2}, (* {2} *)", codeBytes(1), codeBytes(0), ChrW(j))
                        sb.AppendLine()
                        _IECArrayElemCounter += 2
                    Next j
                Else

                    For j = 0 To .SelectedSubsets(subsetIndex).CharSet.Count - 1
                        Dim codeBytes As Byte()

                        For k = .SelectedSubsets(subsetIndex).CharSet(j).low To .SelectedSubsets(subsetIndex).CharSet(j).high
                            codeBytes = BitConverter.GetBytes(k)
                            sb.AppendFormat(vbTab & "16#{0:X2} , 16#{1:X2}, (* {2} *)", codeBytes(1), codeBytes(0), ChrW(k))
                            sb.AppendLine()
                            _IECArrayElemCounter += 2
                        Next k

                    Next j

                End If

            Next subsetIndex
            sb.AppendLine()

        End With
    End Sub

    'conteggia i caratteri e determina l'offset con cui devono iniziare le successive tabelle
    Private Sub AddOffsetTable(sb As StringBuilder)
        ' Writes one 4-byte offset per character, high byte first, pointing to where that
        ' character's block starts in the glyph data. Each block is width × Height/8 bytes,
        ' plus 1 width byte in proportional mode. Example: proportional 16-pixel cells with
        ' widths 5 then 7 give offsets 0, 11, 26.
        Dim measure As New CCharMeasure(_genInfo.FntInfo.Font) 'oggetto per la misurazione delle dimensioni dei caratteri nell'anteprima del font
        Dim offsetBytes() As Byte
        Dim currentCharIndex As Integer = 0
        Dim currentCharWidth As Integer = 0
        Dim currentCharHeight As Integer = 0
        'genera l'array
        Dim subsetIndex As Integer
        Dim j, k As Integer

        With _genInfo
            For subsetIndex = 0 To .SelectedSubsets.Count - 1

                If .DrawUnmanagedChars Then
                    For j = .SelectedSubsets(subsetIndex).LowestCell To .SelectedSubsets(subsetIndex).HighestCell


                        'scrive i 4 byte di intestazione della tabella
                        offsetBytes = BitConverter.GetBytes(currentCharIndex)
                        sb.AppendFormat(vbTab & "16#{0:X2}, 16#{1:X2}, 16#{2:X2}, 16#{3:X2}, (* {4} *) ", offsetBytes(3), offsetBytes(2), offsetBytes(1), offsetBytes(0), ChrW(j))
                        sb.AppendLine()
                        _IECArrayElemCounter += 4

                        'ricava la larghezza del carattere
                        If .Proportional Then
                            currentCharWidth = CellCharWidth(measure, ChrW(j))
                        Else
                            currentCharWidth = .NominalCharWidth
                        End If
                        currentCharHeight = .CellSize.Height

                        ' Height/8 is floating division, and the sum is rounded back to
                        ' Integer on assignment. The result is exact only when Height is a
                        ' multiple of 8.
                        currentCharIndex += (currentCharWidth * (currentCharHeight / 8.0))

                        If .Proportional Then
                            currentCharIndex += 1
                        End If
                    Next j

                Else

                    For j = 0 To .SelectedSubsets(subsetIndex).CharSet.Count - 1
                        For k = .SelectedSubsets(subsetIndex).CharSet(j).low To .SelectedSubsets(subsetIndex).CharSet(j).high


                            'scrive i 4 byte di intestazione della tabella
                            offsetBytes = BitConverter.GetBytes(currentCharIndex)
                            sb.AppendFormat(vbTab & "16#{0:X2}, 16#{1:X2}, 16#{2:X2}, 16#{3:X2}, (* {4} *) ", offsetBytes(3), offsetBytes(2), offsetBytes(1), offsetBytes(0), ChrW(k))
                            sb.AppendLine()
                            _IECArrayElemCounter += 4

                            'ricava la larghezza del carattere
                            If .Proportional Then
                                currentCharWidth = CellCharWidth(measure, ChrW(k))
                            Else
                                currentCharWidth = .NominalCharWidth
                            End If
                            currentCharHeight = .CellSize.Height

                            currentCharIndex += (currentCharWidth * (currentCharHeight / 8.0))

                            If .Proportional Then
                                currentCharIndex += 1
                            End If
                        Next k
                    Next j
                End If

            Next subsetIndex

            sb.AppendLine()
        End With
    End Sub

End Class
