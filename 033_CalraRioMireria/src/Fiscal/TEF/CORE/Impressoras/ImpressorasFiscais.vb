' Gives the TEF layer one place to reach the ECF and a single TEFDiscadoTD. Construir hands out
' one shared ImpressorasFiscais. The TEF property creates the shared TEFDiscadoTD on first read,
' restoring it from InstanciaTEF.xml in the executable folder when that file exists and binding it
' back to the printer object.
Imports CalraRio.Mireria.Fiscal.TEF.Interface

Namespace Fiscal.TEF.CORE.Impressoras
Public Class ImpressorasFiscais

    ''' <summary>
    ''' Shared by every ImpressorasFiscais, so the instance whose TEF getter runs first becomes the
    ''' Printer of the TEFDiscadoTD that all instances see.
    ''' </summary>
    Private Shared mTEF As Mireria.TEF.Core.TEFDiscadoTD = Nothing

    Public Sub New()
    End Sub

    Private Shared printer As ImpressorasFiscais = Nothing

    ''' <summary>
    ''' Lazily creates the shared instance on the first call; the constructor stays public, so New
    ''' still yields separate objects.
    ''' </summary>
    Public Shared Function Construir() As ImpressorasFiscais
        If printer Is Nothing Then
            printer = New ImpressorasFiscais()
        End If
        Return printer
    End Function

    Public ReadOnly Property Cupom As ECF
        Get
            Return ECF.GetInstancia()
        End Get
    End Property

    Public ReadOnly Property TEF As Mireria.TEF.Core.TEFDiscadoTD
        Get
            If (mTEF Is Nothing) Then
                Dim arquivoInstanciaTEF As String = IO.Path.Combine(Global.Mireria.Configuracao.Informacoes.PastaExecutavel, "InstanciaTEF.xml")


                ' Without the saved file, a fresh TEFDiscadoTD is bound to this object and
                ' returned immediately.
                If Not IO.File.Exists(arquivoInstanciaTEF) Then

                    mTEF = New Mireria.TEF.Core.TEFDiscadoTD(Me)
                    Return mTEF
                End If
                Dim my_stream As IO.Stream = Nothing
                Try

                    ' This formatter will take the byte stream and turn it back into an 

                    ' instantiated object. 

                    Dim my_formatter As Runtime.Serialization.IFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter

                    ' Let's open the file and deserialize the 

                    ' object in one fell swoop: 

                    my_stream = New IO.FileStream(arquivoInstanciaTEF, IO.FileMode.Open,
                    IO.FileAccess.Read, IO.FileShare.Read)

                    mTEF = DirectCast(my_formatter.Deserialize(my_stream), Mireria.TEF.Core.TEFDiscadoTD)
                    'esta linha associa a impressora corrente à instancia carregada do TEF
                    mTEF.Printer = Me


                    my_stream.Close()

                Catch ex As Exception
                    If Not my_stream Is Nothing Then
                        Try
                            my_stream.Close()
                        Catch ex2 As Exception
                        End Try
                    End If
                    ' Any failure to open or read the file, or a cast to the wrong type, falls
                    ' back to a fresh TEFDiscadoTD bound to this object.
                    mTEF = New Mireria.TEF.Core.TEFDiscadoTD(Me)
                End Try
            End If
            Return mTEF
        End Get

    End Property


    ''' <summary>
    ''' Reads always give 1000, and assigned values are discarded.
    ''' </summary>
    Public Property TimeOutGerencial As Integer
        Get
            Return 1000

        End Get
        Set(value As Integer)

        End Set
    End Property

End Class
End Namespace
