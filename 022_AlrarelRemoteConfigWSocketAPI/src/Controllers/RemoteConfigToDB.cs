using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using Newtonsoft.Json.Linq;
using Alrarel.RemoteConfigWSocket.API.Models;
using Alrarel.RemoteConfigWSocket.API.Util;

namespace Alrarel.RemoteConfigWSocket.API.Controllers
{
  /// <summary>
  /// Loads pending configurations from a DataSet and records which ones could not be captured from
  /// the service.
  /// </summary>
  [Obsolete]
  public class RemoteConfigToDB
  {
    private List<RemoteConfigConfig> _ListaConfigsPendentes = new List<RemoteConfigConfig>();
    public DateTime? UltimaConfigPendenteCarregada { get; private set; }

    internal List<RemoteConfigConfig> CarregarBancoDados(DataSet ConfigPendentes)
    {
      RemoteConfigFunctions funcs = new RemoteConfigFunctions();
      try
      {
        // The list is a field, so each call discards the previous result; callers holding the
        // returned list see it cleared too.
        _ListaConfigsPendentes.Clear();
        foreach (DataTable table in ConfigPendentes.Tables)
        {
          foreach (DataRow rowConfig in table.Rows)
          {
            #region Carregar Config
            // Every column is cast directly, so a DBNull or missing column aborts the whole load
            // through the outer catch and returns only the rows gathered so far.
            RemoteConfigConfig conf = new RemoteConfigConfig { IDRCCOnfig = new Guid(rowConfig["IDRCConfig"].ToString()) };
            conf.CNPJ = (string)rowConfig["CNPJ"];
            conf.Dispositivo = (string)rowConfig["Dispositivo"];
            conf.AppName = (string)rowConfig["AppName"];
            conf.Config = (string)rowConfig["Config"];
            conf.Empresa.NomeEmpresa = (string)rowConfig["NomeEmpresa"];
            conf.Empresa.UF = (string)rowConfig["UF"];
            conf.Empresa.CodigoCidade = (string)rowConfig["CodigoCidade"];
            conf.Empresa.CodRegimeTributario = (int)rowConfig["CodRegimeTributario"];
            #endregion
            #region Carrega Parametros
            try
            {
              // A malformed Parametros value is only logged; the config continues with the empty
              // list from its constructor.
              conf.Parametros = Newtonsoft.Json.JsonConvert.DeserializeObject<List<RemoteConfigParametros>>((string)rowConfig["Parametros"]);
            }
            catch (Exception ex)
            {
              Debug.WriteLine(ex.InnerException != null ? ex.InnerException.ToString() : ex.Message);
            }
            #endregion
            // One blocking HTTP call per row, so load time grows with the row count.
            RemoteConfigFunctionsEventArgs RetornoEvento = funcs.CapturarConfigAvulso(conf);
            if (!RetornoEvento.Sucesso)
            {
              // Keeps the newest DataAbertura among failed rows only; successful rows never move
              // it.
              if (UltimaConfigPendenteCarregada == null)
                UltimaConfigPendenteCarregada = (DateTime)rowConfig["DataAbertura"];
              else
              if ((DateTime)rowConfig["DataAbertura"] > UltimaConfigPendenteCarregada)
                UltimaConfigPendenteCarregada = (DateTime)rowConfig["DataAbertura"];
              _ListaConfigsPendentes.Add(conf);
              string DadosErro = "Erro: " + RetornoEvento.Mensagem;
              Controllers.RemoteConfigToDB Banco = new Controllers.RemoteConfigToDB();
              Banco.GravarRetorno((Guid)conf.IDRCCOnfig, DadosErro);
            }
          }
        }
      }
      catch (Exception ex)
      {
        Debug.WriteLine(ex.InnerException != null ? ex.InnerException.ToString() : ex.Message);
      }
      return _ListaConfigsPendentes;
    }

    /// <summary>
    /// Escreve no Banco de dados o Retorno da Config Executada
    /// </summary>
    /// <param name="idRCConfig"></param>
    /// <param name="Retorno"></param>
    public void GravarRetorno(Guid idRCConfig, string Retorno)
    {
      try
      {
        // The object is built and discarded; nothing is written anywhere.
        JObject Row = JObject.FromObject(new { idRCConfig, Retorno });
      }
      catch (Exception ex)
      {
        Debug.WriteLine(ex.InnerException != null ? ex.InnerException.ToString() : ex.Message);
      }
    }

    /// <summary>
    /// Captura as Configs Pendentes de Execução na Cidade descritor no Objeto Config
    /// </summary>
    /// <param name="config"></param>
    ///<param name="DataUltimaConfigPendenteRecebida"></param>
    ///<param name="CarregarJSON"></param>
    public void ConfigPendente(RemoteConfigConfig config, DateTime? DataUltimaConfigPendenteRecebida, bool CarregarJSON = false)
    {
      try
      {
        // As in GravarRetorno, the built object is not used, so no pending configurations are
        // returned or loaded.
        JObject Row = JObject.FromObject(new { DataUltimaConfigPendenteRecebida, config.Empresa.CodigoCidade });
      }
      catch (Exception ex)
      {
        Debug.WriteLine(ex.InnerException != null ? ex.InnerException.ToString() : ex.Message);
      }
    }
  }
}
