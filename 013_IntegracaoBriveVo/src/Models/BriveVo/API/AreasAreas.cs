using IntegracaoBriveVo.API.Models.BriveVo.API;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>Areas (api/areas/areas).</summary>
    public class AreasAreas : ModeloBase<AreasAreasData> { }

    public class AreasAreasData
    {
        public int id { get; set; }
        public string nome { get; set; }
    }
}
