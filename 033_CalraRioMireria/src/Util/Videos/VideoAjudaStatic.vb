Option Compare Text

Imports Newtonsoft.Json
Imports Alrarel.VideoAjuda.API
Imports Alrarel.VideoAjuda.API.Models
Namespace Util.Videos
    Public Class VideoAjudaStatic

        Public Shared Sub VideoAjuda(NomeFormulario As String, ByRef barraTitulo As Alrarel.BarraDeTitulo.BarraTitulo)
            ' Preenchendo o video de ajuda
            Dim videoajuda = VideoAjudaClient.Capturar(NomeFormulario)
            ' A screen with no entry leaves the title bar unchanged.
            If Not IsNothing(videoajuda) Then
                If Not String.IsNullOrEmpty(videoajuda.VideoURL) Then
                    barraTitulo.TituloVideo = videoajuda.TituloDoVideo
                    barraTitulo.IdVideo = videoajuda.VideoURL
                    barraTitulo.VisibleVideo = Alrarel.BarraDeTitulo.ViewOptions.Enabled
                End If

                ' The tooltip is independent of the video, so either can be shown without the
                ' other.
                If Not String.IsNullOrEmpty(videoajuda.ToolTipMensagem) Then
                    barraTitulo.VisibleAjuda = Alrarel.BarraDeTitulo.ViewOptions.Enabled
                    barraTitulo.IdAjuda = videoajuda.ToolTipMensagem
                End If
            End If
        End Sub

        Public Shared Sub VideoAjudaCapturar()
            Try
                ' CInt throws if Codigo_App is not numeric, and the Catch below logs the error.
                Dim handlerVideoAjuda = New VideoAjudaHandler("YOUR_VIDEOAJUDA_APP_KEY", CInt(My.Settings.Codigo_App))
                Dim DadosWS = New DadosWS()

                Dim v = System.Windows.Forms.Application.ProductVersion
                Dim versao = v.Split("."c)
                DadosWS.AppVersaoMajor = Convert.ToInt32(versao(0))
                DadosWS.AppVersaoMinor = Convert.ToInt32(versao(1))
                DadosWS.AppVersaoBuild = Convert.ToInt32(versao(2))
                DadosWS.AppVersaoRevision = Convert.ToInt32(versao(3))

                Console.WriteLine(JsonConvert.SerializeObject(DadosWS))
                Dim Result = handlerVideoAjuda.Buscar(DadosWS)
                VideoAjuda_TratarResposta(Result)
            Catch ex As Exception
                ' Any failure here, including in VideoAjuda_TratarResposta, is logged instead of
                ' reaching the caller.
                Dim ExVideo As New Exception("Erro ao executar função do VideoAjuda: " & ex.Message)
                LogException.Main(ExVideo, "", True)
            End Try
        End Sub
        ''' <summary>
        ''' Trata o retorno do WS, verifica se os dados estão vazios, caso estiver será retornados os dados removendo os espaços e string vazias que podem exister na API, caso estiveres vazio deverão buscar no local de views cadastrada no arquivo VideoAjuda.json no Path do EXE de uma copia salva do ultimo uso que estiver com sucesso para não deixar dados vazios do sistema
        ''' </summary>
        ''' <param name="dados"></param>
        ''' <remarks></remarks>
        Public Shared Sub VideoAjuda_TratarResposta(dados As RetornoWSBusca)
            Dim Retorno = dados
            Dim VIDEOSAJUDA_JSON As String = "VideoAjuda.json"
            'Conversão das informações em JSON String
            Dim DadosNoJson = JsonConvert.SerializeObject(Retorno.Dados)

            'GERANDO CAMINHO AONDE ESTA O EXECUTAVEL
            Dim caminhoVideosAjuda = Global.Mireria.Configuracao.Informacoes.PastaExecutavel() & "\" & VIDEOSAJUDA_JSON
            ' An empty list serializes as "[]", so an empty reply falls back to the saved copy
            ' instead of overwriting it.
            If (Not String.IsNullOrEmpty(DadosNoJson)) AndAlso (DadosNoJson <> "[]") AndAlso (DadosNoJson <> "null") Then 'Se os dados foram encontrados no WS, ele será salvo no arquivo VideoAjuda.json
                ' False overwrites the last saved copy.
                Using sw As New IO.StreamWriter(caminhoVideosAjuda, False)
                    sw.WriteLine(DadosNoJson)
                    sw.Close()
                End Using
                VideoAjudaClient.DadosDeTelas = Retorno.Dados
            Else 'Caso a API não trouxer dados, pega do arquivo VideoAjuda de persistencia local
                ' ReadAllText throws if the file was never written.
                Dim ArquivoJson As String = System.IO.File.ReadAllText(caminhoVideosAjuda)
                VideoAjudaClient.DadosDeTelas = JsonConvert.DeserializeObject(Of List(Of DadosWSRetorno))(ArquivoJson)
            End If
        End Sub
    End Class

End Namespace
