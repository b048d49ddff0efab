' Holds one point of a height transformation. It checks the point's input values and writes the
' point as one delimited output line. Coordinates and the source height stay as the text that was
' read, while DH and HDest are numbers assigned from outside, for example by AddPunktResult. A
' point with IsOnlyComment set carries only its Zusatz text: both WriteResult overloads return
' that text unchanged, and CheckPunktInfos skips the point. IsOutOfArea makes both writers put
' 999999 where DH and the target height would go.
Imports FB712EngToolsLib
Imports KoordtransLib
Public Class ClsHoetraPunkt
    Inherits clsVermPunkt

    ''' <summary>
    ''' The source height is kept as the text that was read. An empty string means the point has no
    ''' height, and both writers and CheckPunktInfos test for that.
    ''' </summary>
    Private mHSrcStr As String = ""
    Private mHDest As Double
    Private mdH As Double
    Private mZusatz As String = ""
    ''' <summary>
    ''' Output switches, both off for a new point. When IsOnlyComment is set, every other field is
    ''' ignored on output.
    ''' </summary>
    Private mIsOutOfArea As Boolean = False
    Private mIsOnlyComment As Boolean = False
    ''' <summary>
    ''' Bit values for the ParaOut mask of the four-argument WriteResult. For example, ParaOut =
    ''' PARA_OUT_NOPKZ Or PARA_OUT_NOSHIFT = &amp;HA gives a line that starts with YStr and has no
    ''' DH field.
    ''' </summary>
    Public Const PARA_OUT_DEZTRENNKOMMA = &H1
    Public Const PARA_OUT_NOSHIFT = &H2
    Public Const PARA_OUT_NOHOEHEIN = &H4
    Public Const PARA_OUT_NOPKZ = &H8
    Public Const PARA_OUT_NOPCOMMENT = &H10
    Public Const PARA_OUT_HEADER = &H20
    ''' <summary>
    ''' keine Höheninformation in Ausgabe
    ''' </summary>
    Public Const PARA_OUT_NOHOEHERESULT = &H40
    Public Const PARA_OUT_NOCOMMENT = &H80

    Property IsOnlyComment As Boolean
        Get
            Return mIsOnlyComment
        End Get
        Set(value As Boolean)
            mIsOnlyComment = value
        End Set
    End Property

    Property IsOutOfArea As Boolean
        Get
            Return mIsOutOfArea
        End Get
        Set(value As Boolean)
            mIsOutOfArea = value
        End Set
    End Property
    Property DH As Double
        Get
            Return mdH
        End Get
        Set(value As Double)
            mdH = value
        End Set
    End Property

    Property HDest As Double
        Get
            Return mHDest
        End Get
        Set(value As Double)
            mHDest = value
        End Set
    End Property

    Property HSrcStr As String
        Get
            Return mHSrcStr
        End Get
        Set(value As String)
            mHSrcStr = value
        End Set
    End Property
    Property Zusatz As String
        Get
            Return mZusatz
        End Get
        Set(value As String)
            mZusatz = value
        End Set
    End Property
    ''' <summary>
    ''' Gives the source height through ChangePunktToKomma applied to the stored text. It does not
    ''' use HDest or DH.
    ''' </summary>
    ReadOnly Property HSrc As Double
        Get
            Return ChangePunktToKomma(mHSrcStr)
        End Get
    End Property

    Public Function WriteZeileAlt() As String
        WriteZeileAlt = PKZ & " " & YStr & " " & XStr
    End Function

    ''' <summary>
    ''' Builds the column sequence PKZ, Y, X, [source height], DH, [target height, Zusatz], where
    ''' bracketed parts appear only when bWithHoehe is set. For example, an out-of-area point P1
    ''' with coordinates 10 and 20, height 5 and Trenn ";" gives "P1;10;20;5;999999;999999".
    ''' </summary>
    Public Function WriteResult(bWithHoehe As Boolean, Trenn As String) As String
        Dim zeile As String = ""
        Dim sHoe As String = ""


        If Not mIsOnlyComment Then
            zeile = PKZ & Trenn & YStr & Trenn & XStr
            If bWithHoehe Then
                zeile &= Trenn & HSrcStr
            End If
            If Not mIsOutOfArea Then
                zeile &= Trenn & Trim(modFB712EngTools.Format2(DH, "##0.000"))
            Else
                zeile &= Trenn & "999999"
            End If
            If bWithHoehe Then
                If Trim(HSrcStr) <> "" Then
                    If Not IsOutOfArea Then
                        sHoe = Trim(modFB712EngTools.Format2(HDest, "###0.000"))
                    Else
                        sHoe = "999999"
                    End If


                End If
                zeile &= Trenn & sHoe
                If Zusatz <> "" Then
                    zeile &= Trenn & Zusatz
                End If
            End If
        Else
            ' Comment-only points return Zusatz verbatim. For a blank input line that is an empty
            ' string.
            zeile = Zusatz
        End If
        WriteResult = zeile
    End Function

    ''' <summary>
    ''' Same layout as the two-argument overload, with ParaOut bits removing or changing fields.
    ''' Unlike that overload, it can also pass DH and the target height through ChangePunktToKomma.
    ''' </summary>
    Public Function WriteResult(bWithHoehe As Boolean, Trenn As String, WithPKZ As Boolean, ParaOut As Integer) As String
        Dim zeile As String = ""
        Dim sHoe As String = ""

        If Not mIsOnlyComment Then



            ' The point identifier is written only when WithPKZ is true and the PARA_OUT_NOPKZ bit
            ' is clear. Otherwise the line starts directly with YStr.
            If WithPKZ AndAlso (ParaOut And PARA_OUT_NOPKZ) = 0 Then
                zeile = PKZ & Trenn
            End If
            zeile &= YStr & Trenn & XStr
            If bWithHoehe AndAlso (ParaOut And PARA_OUT_NOHOEHEIN) = 0 Then
                zeile &= Trenn & HSrcStr
            End If

            If (ParaOut And PARA_OUT_NOSHIFT) = 0 Then
                If Not mIsOutOfArea Then
                    Dim s As String
                    s = Trim(modFB712EngTools.Format2(DH, "##0.000"))
                    If (ParaOut And PARA_OUT_DEZTRENNKOMMA) <> 0 Then
                        s = ChangePunktToKomma(s)
                    End If
                    zeile &= Trenn & s
                Else
                    zeile &= Trenn & "999999"
                End If
            End If
            If bWithHoehe Then
                ' PARA_OUT_NOHOEHERESULT drops the target-height field and its separator entirely.
                ' A blank source height alone only leaves the field empty.
                If (ParaOut And PARA_OUT_NOHOEHERESULT) = 0 Then
                    If Trim(HSrcStr) <> "" Then
                        If Not IsOutOfArea Then
                            sHoe = Trim(modFB712EngTools.Format2(HDest, "###0.000"))
                            If (ParaOut And PARA_OUT_DEZTRENNKOMMA) <> 0 Then
                                sHoe = ChangePunktToKomma(sHoe)
                            End If
                        Else
                            sHoe = "999999"
                        End If
                    End If
                    zeile &= Trenn & sHoe
                End If
                ' Zusatz is appended only inside the bWithHoehe branch, so without heights the
                ' comment never appears, whatever PARA_OUT_NOCOMMENT says.
                If (ParaOut And PARA_OUT_NOCOMMENT) = 0 Then

                    If Zusatz <> "" Then
                        zeile &= Trenn & Zusatz
                    End If
                End If
            End If
        Else
            zeile = Zusatz
        End If


        WriteResult = zeile
    End Function

    ''' <summary>
    ''' Returns Nothing when the point is valid or comment-only, otherwise a clsErrCol with one
    ''' message per problem. The IsUTM argument picks the wording and the range test for each
    ''' coordinate.
    ''' </summary>
    Public Function CheckPunktInfos(IsUTM As Boolean) As clsErrCol
        Dim tmp As New clsErrCol
        Dim rTmp As clsErrCol

        If Not IsOnlyComment Then
            If YStr = "" Then
                If IsUTM Then
                    tmp.AddString("Ostwert fehlt")
                Else
                    tmp.AddString("Geogr.Breite fehlt")
                End If

            ElseIf Not IsNumeric(YStr) Then
                If IsUTM Then
                    tmp.AddString("Ostwert nicht numerisch: " & YStr)
                Else
                    tmp.AddString("Geogr.Breite nicht numerisch: " & YStr)
                End If
            Else
                If Not IsUTM Then
                    ' Range tests run only after YStr passed IsNumeric. For non-UTM input, Y must
                    ' lie within 47 to 56, so YStr "57" yields "Geogr.Breite zu groß: 57".
                    If Y > 56 Then
                        tmp.AddString("Geogr.Breite zu groß: " & YStr)
                    ElseIf Y < 47 Then
                        tmp.AddString("Geogr.Breite zu klein: " & YStr)
                    End If
                Else
                    ' In the UTM case there is only a lower bound: Y below 30000000 is reported,
                    ' and there is no upper limit.
                    If Y < 30000000 Then
                        tmp.AddString("Ostwert zu klein: " & YStr)
                    End If
                End If
            End If

            If XStr = "" Then
                If IsUTM Then
                    tmp.AddString("Nordwert fehlt")
                Else
                    tmp.AddString("Geogr.Länge fehlt")
                End If

            ElseIf Not IsNumeric(XStr) Then
                If IsUTM Then
                    tmp.AddString("Nordwert nicht numerisch: " & XStr)
                Else
                    tmp.AddString("Geogr.Länge nicht numerisch: " & XStr)
                End If
            Else
                If Not IsUTM Then
                    If X > 16 Then
                        tmp.AddString("Geogr.Länge zu groß: " & XStr)
                    ElseIf X < 5 Then
                        tmp.AddString("Geogr.Länge zu klein: " & XStr)
                    End If
                Else
                    If X < 500000 Then
                        tmp.AddString("Nordwert zu klein: " & XStr)
                    End If
                End If
            End If
            ' An empty height is allowed. Only a non-empty, non-numeric height text is an error.
            If mHSrcStr <> "" Then
                If Not IsNumeric(mHSrcStr) Then
                    tmp.AddString("Höhe nicht numerisch: " & HSrcStr)
                End If
            End If
        End If

        ' An empty collection becomes Nothing, so callers test for Nothing rather than for Count.
        If tmp.Count = 0 Then
            rTmp = Nothing
        Else
            rTmp = tmp
        End If
        CheckPunktInfos = rTmp
    End Function

End Class
