' BANCO DE DADOS: the module is announced as not available, then its window opens and closes.
Public Class DatabaseTests

    <Fact>
    Public Sub BancoDeDadosShowsTheNoticeThenFormbdAndReturnsToTheDialog()
        Reset()
        Run(Sub(f) f.CMDBD.PerformClick())
        Assert.Equal({"*** MODULO EM DESNVOLVIMENTO. NÃO DISPONIVEL PARA USO! ***"}, Messages)
        Assert.Equal({"BANCO DE DADOS"}, Windows)
        Assert.True(LeftOpen)
    End Sub

End Class
