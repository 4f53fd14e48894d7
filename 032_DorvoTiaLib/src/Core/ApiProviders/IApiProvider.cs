using System;

namespace DorvoTia.Lib.Core.ApiProviders;

/// <summary>
/// Interface para provedores de API específicas.
/// </summary>
public interface IApiProvider : IDisposable
{
    /// <summary>
    /// Inicializa o provedor com as configurações necessárias.
    /// </summary>
    /// <param name="config">A configuração ou os dados de autenticação.</param>
    /// <param name="timeoutSeconds">Timeout em segundos.</param>
    void Initialize(string config, int timeoutSeconds = 30);

    /// <summary>
    /// Atualiza as configurações.
    /// </summary>
    /// <param name="config">A nova configuração.</param>
    void UpdateConfiguration(string config);
}
