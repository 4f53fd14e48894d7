/*
 * Caches one provider per provider type. Each provider is created on its first request and all of
 * them are disposed together when the manager is disposed.
 */
using System;
using System.Collections.Generic;
using DorvoTia.Lib.Core.ApiProviders;

namespace DorvoTia.Lib.Core
{
    public class ApiManager : IDisposable
    {
        private readonly Dictionary<Type, IApiProvider> _providers;
        private bool _disposed;

        private ApiManager()
        {
            _providers = new Dictionary<Type, IApiProvider>();
        }

        public static ApiManager Create() => new ApiManager();

        /// <summary>
        /// On a cache hit, a non-null config goes to UpdateConfiguration and timeoutSeconds is
        /// ignored. A new provider is initialised only when config is non-null; otherwise it is
        /// cached uninitialised.
        /// </summary>
        public T UseProvider<T>(string config = null, int timeoutSeconds = 30) where T : IApiProvider, new()
        {
            if (_providers.TryGetValue(typeof(T), out var provider))
            {
                if (config != null)
                    provider.UpdateConfiguration(config);
                return (T)provider;
            }

            var newProvider = new T();
            if (config != null)
                newProvider.Initialize(config, timeoutSeconds);
            
            _providers[typeof(T)] = newProvider;
            return newProvider;
        }

        public void Dispose()
        {
            // Repeated calls return here, so the cached providers are disposed only once.
            if (_disposed) return;

            foreach (var provider in _providers.Values)
            {
                provider.Dispose();
            }

            _providers.Clear();
            _disposed = true;
            GC.SuppressFinalize(this);
        }
    }
}
