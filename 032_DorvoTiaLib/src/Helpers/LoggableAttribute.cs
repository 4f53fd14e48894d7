/*
 * Defines a method-only attribute that carries two read-only flags for requests and responses,
 * both false unless the constructor sets them.
 */
using System;

namespace DorvoTia.Lib.Helpers
{
    [AttributeUsage(AttributeTargets.Method)]
    public sealed class LoggableAttribute : Attribute
    {
        public bool LogRequest { get; }
        public bool LogResponse { get; }

        public LoggableAttribute(bool logRequest = false, bool logResponse = false)
        {
            LogRequest = logRequest;
            LogResponse = logResponse;
        }
    }
}
