' Converts grid easting and northing into latitude, longitude and meridian convergence by series
' expansion, formats angles as degree-minute-second text, and derives bearings and local-system
' coordinates for the form's polygon vertices. CALCULA_LOCAL_AUXILIAR_BASE returns its results
' through ByRef parameters and relies on RADIANOS and the shared PI field. FAZMT reads consecutive
' vertices from XCOORDX and XCOORDY and formats the bearing through FCDEGGMS. The radio-button
' handlers set XSGL, and CALCULA_LOCAL_SGL uses it to choose one of two paths. Each path stages
' vertices in the XCellsI arrays, calls a conversion routine and copies formatted results into the
' form's output arrays.
Imports System.Math
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inverse series from grid coordinates: PCA5 and PCD5 act as the ellipsoid's semi-major and
    ''' semi-minor axes, PCA10 and PCD10 as easting and northing, and |PCD6| as the base meridian in
    ''' degrees. The footpoint latitude is found by iteration, then unsigned latitude goes to PCL8,
    ''' unsigned longitude to PCN8 and convergence to PA_AN8, all in degrees.
    ''' </summary>
    Private Sub CALCULA_LOCAL_AUXILIAR_BASE(ByVal PCA2 As String, ByVal PCA5 As Double, ByVal PCD5 As Double, ByVal PCD6 As Integer, ByVal PCA7 As String, ByVal PCA10 As Double, ByVal PCD10 As Double, ByVal PCE16 As Double, ByRef PCL8 As Double, ByRef PCN8 As Double, ByRef PA_AN8 As Double)
        Dim KSEMI As Double
        Dim KEXC As Double
        Dim KNSUL As Integer
        Dim KFALX As Double
        Dim KFALY As Double
        Dim KMERIDC As Double
        ' PI is a shared field copied from XPi before XC uses it, while RADIANOS computes its own
        ' pi, so both values must agree for the degree and radian steps to match.
        PI = XPi
        KSEMI = PCA5
        ' KEXC is used as the semi-minor axis: Sqrt(a² − b²)/a serves as the first eccentricity in
        ' the series below, and (a² − b²)/b² as the second eccentricity squared.
        KEXC = PCD5
        KNSUL = PCD6
        KFALX = PCA10
        KFALY = PCD10

        Dim XCX As Double
        Dim XCY As Double
        ' Multiplying by its own sign makes XCX the absolute distance from the 500000 line, so
        ' 480000 and 520000 both give 20000; the side is restored later by the KFALX > 500000
        ' tests.
        XCX = (500000 - KFALX) * Math.Sign(500000 - KFALX)
        ' Northing is measured down from 10000000, so a northing of 7400000 gives 2600000 of
        ' unscaled arc.
        XCY = 10000000 - KFALY

        Dim Lat1 As Double
        Dim Lat0 As Double
        Dim Lat2 As Double
        Dim Lat3 As Double
        Dim Lat4 As Double
        Dim Lat5 As Double

        Dim Lon1 As Double
        Dim Lon2 As Double
        Dim Lon3 As Double
        Dim Lon4 As Double
        Dim Lon5 As Double
        Dim Lon6 As Double
        Dim Lon7 As Double
        Dim Lon8 As Double

        Dim XA As Double
        Dim XC As Double
        Dim XA1 As Double
        Dim XA2 As Double
        Dim XA3 As Double
        Dim XA4 As Double
        Dim XA5 As Double
        Dim XB1 As Double
        Dim XB2 As Double
        Dim XB3 As Double
        Dim XB4 As Double
        Dim XB5 As Double

        ' XA is a series in even powers of the eccentricity up to the tenth; with a(1 − e²) and
        ' pi/180 in XC it gives the meridian arc per degree of latitude.
        XA = 1 + (0.75 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 2) + (0.703125 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 4) + (0.68359375 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 6) + (0.67291259765625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 8) + (0.6661834716796875 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XC = (XA * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2))) * PI) / 180
        ' The first guess treats the arc as linear in latitude: the arc divided by the 0.9996
        ' scale, over the arc per degree, gives degrees.
        Lat1 = (XCY / 0.9996) * (1 / (XC))
        ' XA1 to XA5 and XB1 to XB5 are the periodic terms of the arc series, and each XBk is
        ' divided by 2k to match the Sin(2k·lat) term it multiplies in the iteration.
        XA1 = (0.75 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 2) + (0.9375 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 4) + (1.025390625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 6) + (1.07666015625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 8) + (1.1103057861328125 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XA2 = (0.234375 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 4) + (0.41015625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 6) + (0.538330078125 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 8) + (0.63446044921875 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XA3 = (0.068359375 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 6) + (0.15380859375 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 8) + (0.23792266845703125 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XA4 = (0.01922607421875 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 8) + (0.0528717041015625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XA5 = (0.00528717041015625 * ((Sqrt(KSEMI ^ 2 - KEXC ^ 2)) / KSEMI) ^ 10)
        XB1 = ((XA1 * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)))) / 2)
        XB2 = ((XA2 * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)))) / 4)
        XB3 = ((XA3 * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)))) / 6)
        XB4 = ((XA4 * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)))) / 8)
        XB5 = ((XA5 * KSEMI * (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)))) / 10)
        ' Each line feeds the previous latitude back into the sine terms; five fixed passes end in
        ' Lat0 with no convergence test, so accuracy depends on this count.
        Lat2 = (1 / XC) * ((XCY / 0.9996) + (XB1 * Sin(2 * RADIANOS(Lat1))) - (XB2 * Sin(4 * RADIANOS(Lat1))) + (XB3 * Sin(6 * RADIANOS(Lat1))) - (XB4 * Sin(8 * RADIANOS(Lat1))) + (XB5 * Sin(10 * RADIANOS(Lat1))))
        Lat3 = (1 / XC) * ((XCY / 0.9996) + (XB1 * Sin(2 * RADIANOS(Lat2))) - (XB2 * Sin(4 * RADIANOS(Lat2))) + (XB3 * Sin(6 * RADIANOS(Lat2))) - (XB4 * Sin(8 * RADIANOS(Lat2))) + (XB5 * Sin(10 * RADIANOS(Lat2))))
        Lat4 = (1 / XC) * ((XCY / 0.9996) + (XB1 * Sin(2 * RADIANOS(Lat3))) - (XB2 * Sin(4 * RADIANOS(Lat3))) + (XB3 * Sin(6 * RADIANOS(Lat3))) - (XB4 * Sin(8 * RADIANOS(Lat3))) + (XB5 * Sin(10 * RADIANOS(Lat3))))
        Lat5 = (1 / XC) * ((XCY / 0.9996) + (XB1 * Sin(2 * RADIANOS(Lat4))) - (XB2 * Sin(4 * RADIANOS(Lat4))) + (XB3 * Sin(6 * RADIANOS(Lat4))) - (XB4 * Sin(8 * RADIANOS(Lat4))) + (XB5 * Sin(10 * RADIANOS(Lat4))))
        Lat0 = (1 / XC) * ((XCY / 0.9996) + (XB1 * Sin(2 * RADIANOS(Lat5))) - (XB2 * Sin(4 * RADIANOS(Lat5))) + (XB3 * Sin(6 * RADIANOS(Lat5))) - (XB4 * Sin(8 * RADIANOS(Lat5))) + (XB5 * Sin(10 * RADIANOS(Lat5))))
        Dim XX3 As Double
        ' Multiplying by the sign uses |Lat0|, so the tangents, sines and cosines in these terms
        ' stay non-negative whatever the sign of Lat0.
        XX3 = Tan(RADIANOS(Lat0) * Math.Sign(Lat0))
        Dim XX4 As Double
        XX4 = 720 * (((KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * (Sin(RADIANOS(Lat0))) ^ 2)))) ^ 6)
        Dim Lat6a As Double
        ' 0.000277777… is 1/3600 of a degree, so dividing by Sin(RADIANOS(Lat6a)) turns radian
        ' results into arcseconds.
        Lat6a = 0.000277777777777777
        ' The trailing factor equals (1/0.9996)^6 times 10^36, undoing both the grid scale and the
        ' 10^-6 scaling of XB1 raised to the sixth power in Lon4; Lon2 likewise uses the square
        ' with 10^12 and Lon3 the fourth power with 10^24.
        Lon1 = ((XX3 / (XX4 * Sin(RADIANOS(Lat6a)))) * ((61) + ((90) * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) + ((45) * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 4)) + ((107) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 2) * ((Cos((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) - ((162) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 2) * ((Sin((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) - ((45) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 2) * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2) * ((Sin((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2))) * 1.0024033635872278 * 10 ^ 36)
        Dim XX5 As Double
        XX5 = Tan(RADIANOS(Lat0) * Math.Sign(Lat0))
        Dim XX6 As Double
        XX6 = 2 * (((KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * (Sin(RADIANOS(Lat0))) ^ 2)))) ^ 2)
        Lat6a = 0.000277777777777777
        Lon2 = ((XX5 / (XX6 * Sin(RADIANOS(Lat6a)))) * (1 + (((((KSEMI ^ 2) - (KEXC ^ 2))) / (KEXC ^ 2)) * ((Cos((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)))) * 1.000800480256128 * 10 ^ 12
        Dim XX7 As Double
        XX7 = Tan(RADIANOS(Lat0) * Math.Sign(Lat0))
        Dim XX8 As Double
        XX8 = 24 * (((KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * (Sin(RADIANOS(Lat0))) ^ 2)))) ^ 4)
        Lat6a = 0.000277777777777777
        Lon3 = ((XX7 / (XX8 * Sin(RADIANOS(Lat6a)))) * ((5) + ((3) * (Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2) + ((6) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 2) * (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 2)) - ((6) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 2) * (Sin(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 2)) - ((3) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 4) * (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 4)) - ((9) * (((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KEXC) ^ 4) * (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 4) * (Sin(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 2))) * 1.0016016012808964 * 10 ^ 24)
        ' XB1 is reused here: it now holds the easting offset times 10^-6 instead of an arc
        ' coefficient, so 20000 gives 0.02.
        XB1 = 0.000001 * XCX
        ' Footpoint latitude in arcseconds, minus the even-power easting corrections, converted
        ' back to degrees; the result is unsigned.
        Lon4 = ((Lat0 * 3600) - (Lon2 * (XB1 ^ 2)) + (Lon3 * (XB1 ^ 4)) - (Lon1 * (XB1 ^ 6))) / 3600
        PCL8 = Lon4

        Dim XX9 As Double
        XX9 = 1 / Cos(RADIANOS(Lat0) * Math.Sign(Lat0))
        Dim XX10 As Double
        XX10 = 120 * (((KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * (Sin(RADIANOS(Lat0))) ^ 2)))) ^ 5)
        Lat6a = 0.000277777777777777
        ' Lon5 to Lon7 follow the same pattern with odd powers, their factors (1/0.9996)^n times
        ' 10^(6n) for n = 5, 1 and 3 matching XB1^n in Lon8.
        Lon5 = ((XX9 / (XX10 * Sin(RADIANOS(Lat6a)))) * ((5) + ((28) * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) + ((24) * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 4)) + ((6) * (((KSEMI ^ 2) - (KEXC ^ 2)) / (KEXC ^ 2)) * (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 2)) + ((8) * (((KSEMI ^ 2) - (KEXC ^ 2)) / (KEXC ^ 2)) * (Sin(RADIANOS(Lat0) * Math.Sign(Lat0)) ^ 2))) * 1.002002402241793 * 10 ^ 30)
        Dim XX11 As Double
        XX11 = 1 / (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)))
        Dim XX12 As Double
        XX12 = (KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * ((Sin(RADIANOS(Lat0))) ^ 2))))
        Lat6a = 0.000277777777777777
        Lon6 = ((XX11 / (XX12 * Sin(RADIANOS(Lat6a)))) * 1.0004001600640255 * 10 ^ 6)
        Dim XX13 As Double
        XX13 = 1 / (Cos(RADIANOS(Lat0) * Math.Sign(Lat0)))
        Dim XX14 As Double
        XX14 = 6 * (((KSEMI / (Sqrt(1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * ((Sin(RADIANOS(Lat0))) ^ 2))))) ^ 3)
        Lat6a = 0.000277777777777777
        Lon7 = ((XX13 / (XX14 * Sin(RADIANOS(Lat6a)))) * ((1) + (2 * ((Tan((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) + ((((KSEMI ^ 2) - (KEXC ^ 2)) / (KEXC ^ 2)) * (Cos((RADIANOS(Lat0) * Math.Sign(Lat0)))) ^ 2)) * 1.001200960640384 * 10 ^ 18)
        ' Lon8 is the longitude difference from the base meridian in degrees, non-negative
        ' whenever XB1 is.
        Lon8 = ((Lon6 * (XB1 ^ 1)) - (Lon7 * (XB1 ^ 3)) + (Lon5 * (XB1 ^ 5))) / 3600
        ' East of the 500000 line the offset is subtracted from |KNSUL| and west of it added, so
        ' PCN8 grows westward; |KNSUL| 51 with Lon8 0.2 gives 50.8 east and 51.2 west.
        If KFALX > 500000 Then
            KMERIDC = (KNSUL * Math.Sign(KNSUL)) - (Lon8)
        Else
            KMERIDC = (KNSUL * Math.Sign(KNSUL)) + (Lon8)
        End If
        PCN8 = KMERIDC

        Dim Lon11 As Double
        Dim Lon12 As Double
        Dim Lon13 As Double
        Dim Lon15 As Double
        Dim XR1 As Double
        Dim XR2 As Double
        Dim XR3 As Double
        Dim XR4 As Double
        Dim XR5 As Double
        Dim XR6 As Double
        Dim XX15 As Double
        Dim XX16 As Double
        Dim XX17 As Double
        Dim XX18 As Double
        Dim XX19 As Double
        Dim XX20 As Double
        XX15 = Tan(RADIANOS(Lat0))
        ' 4.84813681107636E-06 plays the role that Sin(RADIANOS(Lat6a)) had above, converting to
        ' arcseconds; here e² is written as (Sqrt(a² − b²)/a)².
        XX16 = 15 * ((KSEMI / (Sqrt(1 - (Sqrt((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI)) ^ 2 * (Sin(RADIANOS(Lat0))) ^ 2))) ^ 5) * 4.84813681107636E-06
        ' Lon11 to Lon13 use the signed Lat0, unlike the earlier terms, and combine with XB1 in
        ' Lon15 as an odd series in the easting offset.
        Lon11 = ((XX15 / XX16) * ((2) + (5 * ((Tan(RADIANOS(Lat0))) ^ 2)) + (3 * ((Tan(RADIANOS(Lat0))) ^ 4))) * 1.002002402241793 * 10 ^ 30)
        XX17 = Tan(RADIANOS(Lat0))
        XX18 = ((KSEMI / Sqrt(1 - ((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KSEMI) ^ 2 * Sin(RADIANOS(Lat0)) ^ 2)) * 4.84813681107636E-06)
        Lon12 = ((XX17 / XX18) * 1.0004001600640255 * 10 ^ 6)

        XX19 = Tan(RADIANOS(Lat0))
        XX20 = ((3 * (KSEMI / Sqrt(1 - ((Sqrt((KSEMI ^ 2) - (KEXC ^ 2))) / KSEMI) ^ 2 * Sin(RADIANOS(Lat0)) ^ 2)) ^ 3) * 4.84813681107636E-06)
        Lon13 = ((XX19 / XX20) * ((1) + ((Tan(RADIANOS(Lat0))) ^ 2) - ((Sqrt((KSEMI ^ 2) - (KEXC ^ 2)) / KEXC) ^ 2 * (Cos(RADIANOS(Lat0))) ^ 2) - 2 * ((Sqrt((KSEMI ^ 2) - (KEXC ^ 2)) / KEXC) ^ 4 * (Cos(RADIANOS(Lat0))) ^ 4)) * 1.001200960640384 * 10 ^ 18)

        XR1 = 0.9996
        XR2 = 1
        XR3 = Cos(RADIANOS(Lon4))
        Lat6a = KMERIDC - (KNSUL * Math.Sign(KNSUL))
        XR4 = XR1 / Sqrt(XR2 - (XR3 * Sin(RADIANOS(Lat6a))) ^ 2)


        XR5 = (KSEMI * Sqrt(1 - ((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) / (1 - (((KSEMI ^ 2) - (KEXC ^ 2)) / (KSEMI ^ 2)) * (Sin(RADIANOS(Lon4))) ^ 2))
        XR6 = (XR5 / (XR5 + PCE16)) * (XR4)

        ' The series is non-negative when Lat0 is, and it is negated east of the 500000 line, so
        ' the two sides get opposite signs.
        If KFALX > 500000 Then
            Lon15 = ((Lon12 * (XB1 ^ 1)) - (Lon13 * (XB1 ^ 3)) + (Lon11 * (XB1 ^ 5))) / 3600 * -1
        Else
            Lon15 = ((Lon12 * (XB1 ^ 1)) - (Lon13 * (XB1 ^ 3)) + (Lon11 * (XB1 ^ 5))) / 3600
        End If
        PA_AN8 = Lon15

    End Sub
    ''' <summary>
    ''' Pi comes from 4·Atan(1); the argument is ByRef but never changed.
    ''' </summary>
    Private Function RADIANOS(ByRef ANGG As Double) As Double
        RADIANOS = ANGG * (4 * Atan(1) / 180) 'Conversao de graus para radianos
    End Function
    Private Function GRAUS(ByRef ANGR As Double) As Double
        GRAUS = ANGR * (180 / (4 * Atan(1))) 'Conversao de radianos para graus
    End Function
    ''' <summary>
    ''' Builds D°MM'SS" text from decimal degrees: NCD 0 to 6 sets the decimals of the seconds and
    ''' -1 drops the seconds with their mark. ISTR "LAT" or "LON" appends a hemisphere letter, and
    ''' any other value adds a leading minus for negatives.
    ''' </summary>
    Public Function FCDEGGMS(ByVal ANGDEC As Double, ByVal NCD As Integer, ByVal ISTR As String) As String
        Dim DEG As Double, MIN As Double, SEG As Double
        Dim VMM As String, vss As String
        Dim VhGO As String, VMSF As String
        Dim DEGDEC As Double
        DEGDEC = ANGDEC
        ' Fix truncates toward zero, so a negative angle yields negative degree, minute and second
        ' parts that Abs strips below; -23.5 gives -23, -30 and 0.
        DEG = Fix(DEGDEC)
        MIN = Fix((DEGDEC - DEG) * 60)
        SEG = (((DEGDEC - DEG) * 60) - MIN) * 60
        '======
        VhGO = Abs(DEG)
        VMM = Format(Abs(MIN), "00")
        ' With NCD -1 the seconds stay empty, Val reads 0 and no carry happens, so the minutes are
        ' truncated, not rounded.
        vss = ""
        If NCD = -1 Then vss = ""
        If NCD = 0 Then vss = Format(Abs(SEG), "00")
        If NCD = 1 Then vss = Format(Abs(SEG), "00.0")
        If NCD = 2 Then vss = Format(Abs(SEG), "00.00")
        If NCD = 3 Then vss = Format(Abs(SEG), "00.000")
        If NCD = 4 Then vss = Format(Abs(SEG), "00.0000")
        If NCD = 5 Then vss = Format(Abs(SEG), "00.00000")
        If NCD = 6 Then vss = Format(Abs(SEG), "00.000000")
        ' Seconds rounding to 60 carry into minutes, then degrees. For example, 10.99999 with
        ' NCD 0 gives 59.964 s, which formats as "60" and yields 11°00'00".
        If Val(vss) = 60 Then
            ' Only the first "60" is replaced, so "60.00" becomes "00.00".
            vss = Replace(vss, "60", "00", 1, 1)
            VMM = Format(Abs(MIN) + 1, "00")
            If VMM = "60" Then
                VMM = "00"
                VhGO = CStr(Abs(DEG) + 1)
            End If
        End If
        If NCD > -1 Then vss = vss & Chr(34)
        ' The seconds take a comma as decimal mark, so 12.5 with NCD 1 gives 12,5".
        vss = Replace(vss, ".", ",")
        '======
        Dim VSIL As String
        Select Case ISTR
            Case "LAT"
                VSIL = "S"
                ' The test is strict: zero is labelled S here, and W in the longitude case.
                If DEGDEC > 0 Then VSIL = "N"
                VMSF = VhGO & "°" & VMM & Chr(39) & vss & VSIL
            Case "LON"
                VSIL = "W"
                If DEGDEC > 0 Then VSIL = "E"
                VMSF = VhGO & "°" & VMM & Chr(39) & vss & VSIL
            Case Else
                VSIL = ""
                If DEGDEC < 0 Then VSIL = "-"
                ' -23.5 with NCD 0 gives -23°30'00".
                VMSF = VSIL & VhGO & "°" & VMM & Chr(39) & vss
        End Select
        FCDEGGMS = VMSF
    End Function
    ''' <summary>
    ''' Bearing of the segment from vertex II − 1 to II, formatted with NCDA decimals of seconds and
    ''' no hemisphere; vertex 0 has no predecessor and gets 0.
    ''' </summary>
    Public Function FAZMT(ByVal II As Integer) As String
        Dim FCY1 As Double, FCY2 As Double
        Dim FCX1 As Double, FCX2 As Double
        Dim ANGR As Double
        Dim ANGR1 As Double
        Dim AZM As Double
        If II = 0 Then
            AZM = 0
        Else
            FCX2 = XCOORDX(II)
            FCY2 = XCOORDY(II)
            FCX1 = XCOORDX(II - 1)
            FCY1 = XCOORDY(II - 1)
            If FCX2 - FCX1 < 0 Then
                ANGR1 = 450
                ' Atan returns only −90 to 90 degrees from the X axis; 450 minus it gives a
                ' clockwise bearing from north, and the extra 180 restores the half-plane lost
                ' when dx is negative. With dx −1 and dy 1, Atan is −45° and 450 + 45 + 180 = 675,
                ' wrapped to 315.
                ANGR = Math.Atan((FCY2 - FCY1) / (FCX2 - FCX1))

                AZM = ANGR1 - GRAUS(ANGR) + 180
            Else
                ANGR1 = 450
                ANGR = Math.Atan((FCY2 - FCY1) / (FCX2 - FCX1))
                ' With dx 1 and dy 1 this gives 450 − 45 = 405, wrapped to 45. A zero dx also
                ' lands here; the Double division then gives an infinite ratio, so a positive dy
                ' yields 360.
                AZM = ANGR1 - GRAUS(ANGR)
            End If
            ' The branches give 360 to 540 and 540 to 720, so a single subtraction brings every
            ' result into 0 to 360.
            If AZM > 360 Then AZM = AZM - 360
        End If
        FAZMT = FCDEGGMS(AZM, NCDA, "")
    End Function
    ''' <summary>
    ''' Dispatches on XSGL as set by the RB1 and RB2 handlers; any other value does nothing.
    ''' </summary>
    Private Sub CALCULA_LOCAL_SGL()
        If XSGL = 1 Then
            CALCULA_LOCAL_SGL1()
        End If
        If XSGL = 2 Then
            CALCULA_LOCAL_SGL2()
        End If
    End Sub

    Private Sub CALCULA_LOCAL_SGL1()
        ' Val returns 0 for non-numeric text, and the value is stored negated.
        XCells13 = Val(ComboBox4.Text) * -1
        XCells15 = 2
        XNCDA = NCDA
        ' The last vertex is left out of the conversion, and the closing row at index XCELLNPT is
        ' filled from row 0 below, so the vertex list is treated as a closed ring.
        XCELLNPT = XNPT - 1

        Dim II As Integer
        ' Coordinates are staged unchanged in the XCellsI arrays before the conversion call.
        For II = 0 To XCELLNPT - 1
            XCellsI2(II) = XCOORDX(II)
            XCellsI4(II) = XCOORDY(II)
            XCellsI6(II) = XCOORDZ(II)
        Next II

        ConvertLatLonAltToSgl1()

        For II = 0 To XCELLNPT - 1
            ' Coordinates use NCDC decimals and distances NCDD, the azimuth in XCellsI19 is copied
            ' as it is, and the UTM distance and azimuth columns are cleared.
            XCOORDTLX(II) = XCellsI16(II).ToString("F" & NCDC)
            XCOORDTLY(II) = XCellsI17(II).ToString("F" & NCDC)
            XCOORDTLZ(II) = XCellsI18(II).ToString("F" & NCDC)
            XDISTUTM(II) = ""
            XDISTTL(II) = XCellsI20(II).ToString("F" & NCDD)
            XAZMUTM(II) = ""
            XAZMTL(II) = XCellsI19(II)
        Next II
        XCOORDTLX(XCELLNPT) = XCellsI16(0).ToString("F" & NCDC)
        XCOORDTLY(XCELLNPT) = XCellsI17(0).ToString("F" & NCDC)
        XCOORDTLZ(XCELLNPT) = XCellsI18(0).ToString("F" & NCDC)
        XPERILOCAL = XCells111.ToString("F2")
        XAREALOCHA = XCells19.ToString("F4")
        XAREALOCM2 = XCells191.ToString("F2")
        ' ToString follows the current culture, so a comma decimal separator is swapped for a dot
        ' here, the reverse of what FCDEGGMS does.
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub

    Private Sub CALCULA_LOCAL_SGL2()
        XCells13 = Val(ComboBox4.Text) * -1
        XCells15 = 2
        XNCDA = NCDA
        XCELLNPT = XNPT - 1

        Dim II As Integer
        For II = 0 To XCELLNPT - 1
            ' CONVERTE_UTMGEO works through shared fields: VUTMX and VUTMY must be set before each
            ' call, and VLODEC and VLADEC must be read before the next point overwrites them.
            VUTMX = XCOORDX(II)
            VUTMY = XCOORDY(II)
            CONVERTE_UTMGEO()
            XCellsI2(II) = VLODEC
            XCellsI4(II) = VLADEC
            XCellsI6(II) = XCOORDZ(II)
        Next II

        ConvertLatLonAltToSgl2()

        For II = 0 To XCELLNPT - 1
            XCOORDTLX(II) = XCellsI16(II).ToString("F" & NCDC)
            XCOORDTLY(II) = XCellsI17(II).ToString("F" & NCDC)
            XCOORDTLZ(II) = XCellsI18(II).ToString("F" & NCDC)
            XDISTUTM(II) = ""
            XDISTTL(II) = XCellsI20(II).ToString("F" & NCDD)
            XAZMUTM(II) = ""
            XAZMTL(II) = XCellsI19(II)
        Next II
        XCOORDTLX(XCELLNPT) = XCellsI16(0).ToString("F" & NCDC)
        XCOORDTLY(XCELLNPT) = XCellsI17(0).ToString("F" & NCDC)
        XCOORDTLZ(XCELLNPT) = XCellsI18(0).ToString("F" & NCDC)
        XPERILOCAL = XCells111.ToString("F2")
        XAREALOCHA = XCells19.ToString("F4")
        XAREALOCM2 = XCells191.ToString("F2")
        XPERILOCAL = Replace(XPERILOCAL, ",", ".")
        XAREALOCHA = Replace(XAREALOCHA, ",", ".")
        XAREALOCM2 = Replace(XAREALOCM2, ",", ".")
    End Sub

    ''' <summary>
    ''' Runs on any change of RB1's state, checked or unchecked, and only records the choice; the
    ''' conversion happens when CALCULA_LOCAL_SGL is called.
    ''' </summary>
    Private Sub RB1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB1.CheckedChanged

        XSGL = 1
    End Sub

    Private Sub RB2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB2.CheckedChanged

        XSGL = 2
    End Sub

    ''' <summary>
    ''' Holds a control together with its position and size as Single values.
    ''' </summary>
    Private Structure ControlPlaces
        Public Contrl As System.Windows.Forms.Control
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
    End Structure

End Class
