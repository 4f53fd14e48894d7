// Namespaces that files of this library import but from which they use nothing (their classes are
// not part of this library's source); declared here so those using lines resolve.
namespace IntegracaoBriveVo.API.Models.GenericModels { }
namespace IntegracaoBriveVo.API.Models.BriveVo.API.V1.add { }
namespace IntegracaoBriveVo.API.Controller.Base { }
namespace IntegracaoBriveVo.Controller.Helper { }
namespace IntegracaoBriveVo.API.Extensions { }
