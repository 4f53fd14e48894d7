namespace SAT.Api.Models.XSD {
    using System.Xml.Serialization;

    // The environment type of consAtiva (1 = production, 2 = homologation).
    [XmlType(AnonymousType = true)]
    public enum consAtivaTpAmb {
        [XmlEnum("1")]
        Item1,
        [XmlEnum("2")]
        Item2,
    }
}
