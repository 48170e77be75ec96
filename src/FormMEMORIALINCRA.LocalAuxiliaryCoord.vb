' Turns a southern-hemisphere UTM easting and northing back into a latitude and a longitude
' measured from a central meridian. It then derives the combined factor, which is point scale
' times an elevation reduction, and writes it to the ByRef PA_AM9. CALCULA_LOCAL_AUXILIAR_COORD
' works in one pass: ellipsoid series from the two axis values, a five-step iteration for the
' footpoint latitude, then power series in the easting offset for latitude and longitude. Last,
' scale and radius are taken at the midpoint between this point and a second point passed as PCL8
' and PCN8. It reads the form-level PI, which it first sets from XPi, and passes every angle
' through RADIANOS before a trig call.
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' PCA5 and PCD5 act as the ellipsoid's semi-major and semi-minor axes, giving e² = (a² −
    ''' b²)/a² in every series below. PCH4 and PCI4 are the easting and northing, PCD6 the central
    ''' meridian and PCE16 the height added to the mean radius. PA_AM9 is the only ByRef parameter.
    ''' </summary>
    Private Sub CALCULA_LOCAL_AUXILIAR_COORD(ByVal PCA2 As String, ByVal PCA5 As Double, ByVal PCD5 As Double, ByVal PCD6 As Integer, ByVal PCA7 As String, ByVal PCA10 As Double, ByVal PCD10 As Double, ByVal PCE16 As Double, ByVal PCL8 As Double, ByVal PCN8 As Double, ByVal PCG4 As String, ByVal PCH4 As Double, ByVal PCI4 As Double, ByRef PA_AM9 As Double)
        Dim a_Meridiano As Double = PCA5
        Dim D_Meridiano As Double = PCD5

        ' delta below multiplies by PI / 180, so PI must be assigned before the series are built.
        PI = XPi

        Dim X_PONTO_NOVO As Double
        Dim Y_PONTO_NOVO As Double


        '*** ponto novo ***************************************************************************************************************************************************

        ' coordenada plana UTM  (N,E)

        X_PONTO_NOVO = (500000 - PCH4) * Math.Sign(500000 - PCH4)
        ' The easting offset is kept as a magnitude (500000 − E times its own sign), so the
        ' east/west side is decided later by testing PCH4 against 500000. The northing is
        ' subtracted from 10,000,000, so Y grows with distance south of the equator and the
        ' latitudes that follow are southern magnitudes.
        Y_PONTO_NOVO = 10000000 - PCI4

        Dim B0, Ag, B1, B2, B3, J As Double
        Dim LATITUDE_PONTO, LONGITUDE_DIF, PA_L10 As Double
        Dim beta0, beta2, beta4, beta6, beta8, beta10 As Double
        Dim delta, delta4, delta6, delta8, C2, C4 As Double
        Dim F0, E0, H0, D1, D3, D5 As Double
        Dim L_PARA_M, b_L_M, DL_PARA_M As Double
        Dim Q_X, K_PONTO, R_MEDIO, FATOR_COMBINADO, Convergencia As Double

        '******************************************************************************************************************************

        beta0 = 1 + (3 / 4) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 2 _
             + (45 / 64) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 4 _
             + (175 / 256) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 6 _
             + (11025 / 16384) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 8 _
             + (43659 / 65536) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        ' beta0 is a series in e² up to e¹⁰, so delta = beta0·a(1 − e²)·π/180 is the mean length
        ' of one degree of meridian arc, in metres.
        delta = beta0 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2)) * PI / 180

        ' First guess of the footpoint latitude in degrees: the grid northing freed from the
        ' 0.9996 central scale and divided by metres per degree. Example: Y = 1,000,000 and delta
        ' ≈ 111,132 give 1,000,400 / 111,132 ≈ 9.00°.
        B0 = Y_PONTO_NOVO / 0.9996 * (1 / delta)

        ' beta2 to beta10 are the higher series coefficients; with delta4 to C4 below they form
        ' the periodic sin(2φ) to sin(10φ) corrections of the meridian arc.
        beta2 = (3 / 4) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 2 _
              + (15 / 16) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 4 _
              + (525 / 512) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 6 _
              + (2205 / 2048) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 8 _
              + (72765 / 65536) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        beta4 = (15 / 64) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 4 _
              + (105 / 256) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 6 _
              + (2205 / 4096) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 8 _
              + (10395 / 16384) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        beta6 = (35 / 512) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 6 _
              + (315 / 2048) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 8 _
              + (31185 / 131072) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        beta8 = (315 / 16384) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 8 _
              + (3465 / 65536) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        beta10 = (693 / 131072) * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 10

        ' Dividing by 2, 4, 6, 8 and 10 matches the multiple of the angle in each sine term, so
        ' delta4 to C4 come out in metres like Y.
        delta4 = (beta2 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2))) / 2

        delta6 = (beta4 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2))) / 4

        delta8 = (beta6 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2))) / 6

        C2 = (beta8 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2))) / 8

        C4 = (beta10 * a_Meridiano * (1 - (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2))) / 10


        ' Fixed-point iteration: each step finds the latitude whose arc length, less its periodic
        ' terms, equals Y / 0.9996, feeding the previous estimate into the sines. Five passes (Ag,
        ' B1, B2, B3, J) are made with no convergence test, and J is the footpoint latitude used
        ' by every series below.
        Ag = 1 / delta * ((Y_PONTO_NOVO / 0.9996) + delta4 * Math.Sin(2 * RADIANOS(B0)) _
                     - delta6 * Math.Sin(4 * RADIANOS(B0)) + delta8 * Math.Sin(6 * RADIANOS(B0)) _
                     - C2 * Math.Sin(8 * RADIANOS(B0)) + C4 * Math.Sin(10 * RADIANOS(B0)))

        B1 = 1 / delta * ((Y_PONTO_NOVO / 0.9996) + delta4 * Math.Sin(2 * RADIANOS(Ag)) _
                      - delta6 * Math.Sin(4 * RADIANOS(Ag)) + delta8 * Math.Sin(6 * RADIANOS(Ag)) _
                      - C2 * Math.Sin(8 * RADIANOS(Ag)) + C4 * Math.Sin(10 * RADIANOS(Ag)))

        B2 = 1 / delta * ((Y_PONTO_NOVO / 0.9996) + delta4 * Math.Sin(2 * RADIANOS(B1)) _
                      - delta6 * Math.Sin(4 * RADIANOS(B1)) + delta8 * Math.Sin(6 * RADIANOS(B1)) _
                      - C2 * Math.Sin(8 * RADIANOS(B1)) + C4 * Math.Sin(10 * RADIANOS(B1)))

        B3 = 1 / delta * ((Y_PONTO_NOVO / 0.9996) + delta4 * Math.Sin(2 * RADIANOS(B2)) _
                      - delta6 * Math.Sin(4 * RADIANOS(B2)) + delta8 * Math.Sin(6 * RADIANOS(B2)) _
                      - C2 * Math.Sin(8 * RADIANOS(B2)) + C4 * Math.Sin(10 * RADIANOS(B2)))

        J = 1 / delta * ((Y_PONTO_NOVO / 0.9996) + delta4 * Math.Sin(2 * RADIANOS(B3)) _
                      - delta6 * Math.Sin(4 * RADIANOS(B3)) + delta8 * Math.Sin(6 * RADIANOS(B3)) _
                      - C2 * Math.Sin(8 * RADIANOS(B3)) + C4 * Math.Sin(10 * RADIANOS(B3)))


        'calculo da latitude (fi)

        F0 = Math.Tan(RADIANOS(J) * Math.Sign(J)) / (720 * (a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 6 * Math.Sin(RADIANOS(0.000277777777777777))) _
                * (61 + 90 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 2) + 45 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 4) _
                + 107 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 2 * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                - 162 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 2 * (Math.Sin(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                - 45 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 2 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                * (Math.Sin(RADIANOS(J) * Math.Sign(J)) ^ 2)) _
                * 1.0024033635872278 * 1.0E+36

        ' E0, H0 and F0 are the q², q⁴ and q⁶ coefficients of the latitude series, evaluated at J
        ' with the prime-vertical radius a / sqrt(1 − e² sin²J). The 1E+12, 1E+24 and 1E+36
        ' factors balance the 0.000001 scaling of Q_X, and the Math.Sign(J) factors use the
        ' magnitude of J in the tan and cos terms.
        E0 = Math.Tan(RADIANOS(J) * Math.Sign(J)) / (2 * (a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 2 * Math.Sin(RADIANOS(0.000277777777777777))) _
                * (1 + ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / (D_Meridiano ^ 2) * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 2)) _
                * 1.000800480256128 * 1.0E+12

        H0 = Math.Tan(RADIANOS(J) * Math.Sign(J)) / (24 * (a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 4 * Math.Sin(RADIANOS(0.000277777777777777))) _
                * (5 + 3 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                + 6 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 2 * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                - 6 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 2 * (Math.Sin(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                - 3 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 4 * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 4) _
                - 9 * (Math.Sqrt((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / D_Meridiano) ^ 4 * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 4) _
                * (Math.Sin(RADIANOS(J) * Math.Sign(J)) ^ 2)) _
                * 1.0016016012808964 * 1.0E+24

        ' Q_X is the easting offset in units of 10⁶ m; for E = 600,000 it is 0.1, so the q⁴ and q⁶
        ' terms shrink quickly.
        Q_X = 0.000001 * X_PONTO_NOVO

        ' The series works in arc-seconds (J is scaled by 3600) and the result is divided back to
        ' degrees. With J positive, the leading −E0·q² term makes the latitude smaller than J.
        LATITUDE_PONTO = (J * 3600 - E0 * Q_X ^ 2 + H0 * Q_X ^ 4 - F0 * Q_X ^ 6) / 3600

        'calculo da longitude (Lambda)

        D5 = (1 / Math.Cos(RADIANOS(J) * Math.Sign(J))) / (120 * (a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 5 * Math.Sin(RADIANOS(0.000277777777777777))) _
                * (5 + 28 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 2) + 24 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 4) _
                + 6 * (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / (D_Meridiano ^ 2)) * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                + 8 * (((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / (D_Meridiano ^ 2)) * (Math.Sin(RADIANOS(J) * Math.Sign(J)) ^ 2)) _
                * 1.002002402241793 * 1.0E+30

        ' D1, D3 and D5 are the odd-power coefficients of the longitude series, built with 1/cos J
        ' and the same radius. Their 1E+06, 1E+18 and 1E+30 factors again offset the scaling of
        ' Q_X.
        D1 = (1 / Math.Cos(RADIANOS(J) * Math.Sign(J))) / ((a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) * Math.Sin(RADIANOS(0.000277777777777777))) _
                * 1.0004001600640255 * 1000000.0

        D3 = (1 / Math.Cos(RADIANOS(J) * Math.Sign(J))) / (6 * (a_Meridiano / Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 _
                * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 3 * Math.Sin(RADIANOS(0.000277777777777777))) _
                * (1 + 2 * (Math.Tan(RADIANOS(J) * Math.Sign(J)) ^ 2) _
                + ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / (D_Meridiano ^ 2) * (Math.Cos(RADIANOS(J) * Math.Sign(J)) ^ 2)) _
                * 1.001200960640384 * 1.0E+18

        ' Angular distance from the central meridian in degrees. Example: x = 100,000 m near 9°
        ' gives roughly 0.91°.
        LONGITUDE_DIF = (D1 * Q_X - D3 * Q_X ^ 3 + D5 * Q_X ^ 5) / 3600

        ' The longitude is built as a magnitude from |PCD6|: east of the 500,000 false easting it
        ' is reduced, west of it increased, so values grow westward. With PCD6 = −45 and E =
        ' 600,000, PA_L10 ≈ 45 − 0.91 = 44.09; E = 500,000 takes the Else branch and adds zero.
        If PCH4 > 500000 Then
            PA_L10 = (PCD6 * Math.Sign(PCD6)) - LONGITUDE_DIF
        Else
            PA_L10 = (PCD6 * Math.Sign(PCD6)) + LONGITUDE_DIF
        End If

        L_PARA_M = Math.Tan(RADIANOS(J)) / (15 * (a_Meridiano / Math.Sqrt(1 - (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 2 _
                   * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 5 * 4.84813681107636E-06) _
                   * (2 + 5 * (Math.Tan(RADIANOS(J)) ^ 2) + 3 * (Math.Tan(RADIANOS(J)) ^ 4)) * 1.002002402241793 * 1.0E+30

        b_L_M = Math.Tan(RADIANOS(J)) / ((a_Meridiano / Math.Sqrt(1 - (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 2 _
                   * (Math.Sin(RADIANOS(J)) ^ 2))) * 4.84813681107636E-06) * 1.0004001600640255 * 1000000.0

        DL_PARA_M = Math.Tan(RADIANOS(J)) / (3 * (a_Meridiano / Math.Sqrt(1 - (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / a_Meridiano) ^ 2 _
                   * (Math.Sin(RADIANOS(J)) ^ 2))) ^ 3 * 4.84813681107636E-06) _
                   * (1 + (Math.Tan(RADIANOS(J)) ^ 2) - (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / D_Meridiano) ^ 2 * (Math.Cos(RADIANOS(J)) ^ 2) _
                   - 2 * (Math.Sqrt(((a_Meridiano ^ 2) - (D_Meridiano ^ 2))) / D_Meridiano) ^ 4 * (Math.Cos(RADIANOS(J)) ^ 4)) _
                   * 1.001200960640384 * 1.0E+18

        ' Point scale factor along the line to the second point. Latitude and longitude are
        ' averaged with PCL8 and PCN8, which must follow the same magnitude conventions, and the
        ' mean longitude is taken relative to the central meridian. On the central meridian the
        ' sine is zero and K_PONTO is 0.9996.
        K_PONTO = 0.9996 / Math.Sqrt(1 - (Math.Cos(RADIANOS((LATITUDE_PONTO + PCL8) / 2)) _
                   * Math.Sin(RADIANOS((PA_L10 + PCN8) / 2 - (PCD6 * Math.Sign(PCD6))))) ^ 2)

        ' Mean radius sqrt(M·N) at the averaged latitude, written as a·sqrt(1 − e²) / (1 − e²
        ' sin²φ).
        R_MEDIO = a_Meridiano * Math.Sqrt(1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2) _
                   / (1 - ((a_Meridiano ^ 2) - (D_Meridiano ^ 2)) / a_Meridiano ^ 2 * Math.Sin(RADIANOS((LATITUDE_PONTO + PCL8) / 2)) ^ 2)

        ' Elevation factor R / (R + h) times the scale factor. Example: R = 6,370,000 and PCE16 =
        ' 800 give 0.999874, and with K_PONTO = 0.9996 the result is about 0.999474.
        FATOR_COMBINADO = R_MEDIO / (R_MEDIO + PCE16) * K_PONTO

        If PCH4 > 500000 Then
            Convergencia = (b_L_M * Q_X - DL_PARA_M * Q_X ^ 3 + L_PARA_M * Q_X ^ 5) / 3600 * -1
        Else
            Convergencia = (b_L_M * Q_X - DL_PARA_M * Q_X ^ 3 + L_PARA_M * Q_X ^ 5) / 3600
        End If

        ' A zero height (PCE16 = 0) leaves the returned factor equal to K_PONTO.
        PA_AM9 = FATOR_COMBINADO
    End Sub

End Class
