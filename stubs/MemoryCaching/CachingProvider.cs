// Stand-in for the maker's MemoryCaching library (CachingProvider(Of T), not served here): 033 keeps
// one list per model type in memory (products, clients, payment forms, cards) and reads it back.
// Only the members 033 calls: GetItem, AddItem, RemoveItem, over System.Runtime.Caching's
// MemoryCache.Default, one entry per type.
using System.Collections.Generic;
using System.Runtime.Caching;

namespace Mireria.DataManager.MemoryCaching
{
    public static class CachingProvider<T>
    {
        private static readonly string Chave = typeof(T).FullName;

        /// <summary>The cached list of T, or null when nothing is cached.</summary>
        public static List<T> GetItem()
        {
            return MemoryCache.Default.Get(Chave) as List<T>;
        }

        /// <summary>Puts the list in the cache in place of any list cached before.</summary>
        public static void AddItem(List<T> lista)
        {
            if (lista == null) { RemoveItem(); return; }
            MemoryCache.Default.Set(Chave, lista, ObjectCache.InfiniteAbsoluteExpiration);
        }

        public static void RemoveItem()
        {
            MemoryCache.Default.Remove(Chave);
        }
    }
}
