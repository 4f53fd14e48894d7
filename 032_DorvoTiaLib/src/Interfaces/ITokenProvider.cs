/*
 * Contract exposing only a TokenChanged event that subscribers can hook to react when the token
 * changes.
 */
using System;

namespace DorvoTia.Lib.Interfaces;

public interface ITokenProvider
{
    event EventHandler TokenChanged;
}
