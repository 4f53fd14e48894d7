using System;

namespace NFeManager.Integracao.Models.Attributes
{
    /// <summary>
    /// Marks a model member with its place in the NF-e layout: group (e.g. "B", "Q"), tag name and
    /// schema version, with the optional size limits, requirement code and models it applies to.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = true)]
    public class CamposDoLayout : Attribute
    {
        public CamposDoLayout(string grupo, string campo) { Grupo = grupo; Campo = campo; }

        public CamposDoLayout(string grupo, string campo, string versaoSchema) : this(grupo, campo) { VersaoSchema = versaoSchema; }

        public string Grupo { get; }
        public string Campo { get; }
        public string VersaoSchema { get; set; }
        public int Tamanhomax { get; set; }
        public int Tamanhomin { get; set; }
        public CodigoCampos Tipo0 { get; set; }
        public TipoModelo[] TipoModelo { get; set; }
        public string Release { get; set; }
        public string CodigoVersao { get; set; }
    }

    /// <summary>Whether a layout field is required (0) or optional (1).</summary>
    public enum CodigoCampos
    {
        _0_CampoObrigatorio = 0,
        _1_CampoFacultativo = 1
    }

    /// <summary>Document models a layout field applies to: 55 NF-e, 65 NFC-e.</summary>
    public enum TipoModelo
    {
        Modelo55 = 55,
        Modelo65 = 65
    }
}
