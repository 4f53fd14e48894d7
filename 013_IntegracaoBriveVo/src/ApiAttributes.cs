/*
 * Enums and attributes that describe how a controller talks to the API. The enums fix the API
 * version, the pagination version and the HTTP method as explicit integers. The attributes carry
 * endpoint addresses, parameter names, form-posting options and URL parameters, and mark
 * properties to leave out on update or insert.
 */
using System;

namespace IntegracaoBriveVo
{
    public enum ApiVersionEnum
    {
        V1 = 0,
        V2 = 1
    }

    public enum PaginationVersionEnum
    {
        V1 = 0,
        V2 = 1
    }

    public enum Method
    {
        GET = 0,
        POST = 1,
        PUT = 2,
        DELETE = 3
    }
}

namespace IntegracaoBriveVo.Attributes
{
    [AttributeUsage(AttributeTargets.Class)]
    public class EndPointAPI : Attribute
    {
        public string Address { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public class ApiVersion : Attribute
    {
        public ApiVersionEnum Version { get; set; }
    }

    /// <summary>
    /// Has no AttributeUsage, so by language default it can be placed on any target, not only
    /// classes.
    /// </summary>
    public class PaginationVersion : Attribute
    {
        public PaginationVersionEnum Version { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public class EndPointAPIMethod : Attribute
    {
        public string Address { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public class ParameterAPI : Attribute
    {
        public string Name { get; set; }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public class ConfigPostForm : Attribute
    {
        public bool AttrAsFormField { get; set; }
        public bool AttrAsRaw { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class)]
    public class ParameterURL : Attribute
    {
        public string Name { get; set; }
        public string Value { get; set; }
    }

    /// <summary>
    /// IgnorarNaAtualizacaoAPI and IgnorarNaInsercaoAPI are marker attributes with no data and
    /// apply to properties only.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class IgnorarNaAtualizacaoAPI : Attribute
    {

    }

    [AttributeUsage(AttributeTargets.Property)]
    public class IgnorarNaInsercaoAPI : Attribute
    {

    }

}
