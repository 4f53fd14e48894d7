/*
 * Splits a sequence into consecutive groups of at most chunkSize items, keeping their order, with
 * the remainder in the last group. For example, 7 items with size 3 give groups of 3, 3 and 1.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mireria.ApiFiscalNFeManager.Util
{
    static class ListExtensions
    {
        public static List<List<T>> ChunkBy<T>(this List<T> source, int chunkSize)
        {
            // The item index divided by chunkSize picks the group, and a chunkSize of zero throws
            // DivideByZeroException when the list is materialized.
            return source.Select((x, i) => new { Index = i, Value = x })
                         .GroupBy(x => x.Index / chunkSize)
                         .Select(x => x.Select(v => v.Value).ToList())
                         .ToList();
        }
        public static IEnumerable<IEnumerable<T>> ChunkBy<T>(this IEnumerable<T> source, int chunkSize)
        {
            return source.Select((x, i) => new { Index = i, Value = x })
                         .GroupBy(x => x.Index / chunkSize)
                         .Select(x => x.Select(v => v.Value).ToList())
                         .ToList();
        }
        public static IEnumerable<IEnumerable<T>> ChunkBy2<T>(
                       this IEnumerable<T> source, int chunksize)
        {
            // Each stacked Skip re-enumerates source from its start, so chunk n walks past all
            // earlier items again.
            while (source.Any())
            {
                yield return source.Take(chunksize);
                source = source.Skip(chunksize);
            }
        }
    }
}
