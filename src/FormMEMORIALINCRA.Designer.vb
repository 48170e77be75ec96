Partial Class FormMEMORIALINCRA
#Region "Código gerado pelo Windows Form Designer"
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer
#End Region

#Region " Form Globals "

    Dim XVERTICE(99999) As String
    Dim XPONTO(99999) As String
    Dim XDISTANCIA(99999) As String
    Dim XAZIMUTE(99999) As String
    Dim XCOORDX(99999) As String
    Dim XCOORDY(99999) As String
    Dim XCOORDZ(99999) As String
    Dim XSGX(99999) As String
    Dim XSGY(99999) As String
    Dim XSGZ(99999) As String
    Dim XSITUACAO(99999) As String
    Dim XCONFRONTA(99999) As String
    Dim XFESCALA(99999) As String
    Dim XLATITUDE(99999) As String
    Dim XLONGITUDE(99999) As String
    Dim XRAIO(99999) As String
    Dim XCOMP(99999) As String
    Dim XHANDLE(99999) As String
    Dim XCOORDTLX(9999) As String
    Dim XCOORDTLY(9999) As String
    Dim XCOORDTLZ(9999) As String
    Dim XLATDEC(9999) As String
    Dim XLONDEC(9999) As String
    Dim XDISTUTM(9999) As String
    Dim XDISTTL(9999) As String
    Dim XAZMUTM(9999) As String
    Dim XAZMTL(9999) As String
    Dim XMETPOS(9999) As String
    Dim XTIPLIM(9999) As String
    Dim XCNS(9999) As String
    Dim XMATR(9999) As String
    Dim XDADOSPDF(9999) As String
    Dim XLPONTO(4) As String
    Dim XLSITUA(5) As String
    Dim XLCONFRO(4) As String
    Dim XLSITUAX(5) As String
    Dim XLCONFROX(4) As String
    Dim XLMC(7) As String
    Dim XLHE(1) As String
    Dim XLCC(3) As String
    Dim XLESC(19) As String
    Dim XLFOR(9) As String
    Dim XLDATUM(3) As String
    Dim XLNCDA(5) As String
    Dim XLNCDD(4) As String
    Dim XLNCDC(6) As String
    Dim XLNCDG(6) As String
    Dim XLNCDS(4) As String
    Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = _
 Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.MdiActiveDocument
    Dim ed As Autodesk.AutoCAD.EditorInput.Editor = doc.Editor


#End Region

End Class
