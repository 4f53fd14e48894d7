/*
 * Maps one neighbourhood record onto a new local Bairro, copying id and name and turning the
 * delivery fee into a decimal by way of its text form, which decimal.Parse reads in the current
 * culture.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using System.Collections.Generic;
using Bairro = Mireria.DataManager.Modelo.Bairro;

namespace CalraRio.ApiManager.Conversion
{
    public static class BairroToBairro
    {
        public static Bairro DoConversion(BairroData modeloBriveVo, List<BairroData> bairros)
        {
            Bairro modeloMireria = new Bairro();
            modeloMireria.ID = modeloBriveVo.id;
            modeloMireria.Bairro = modeloBriveVo.nome;
            modeloMireria.TaxaEntrega = decimal.Parse(modeloBriveVo.taxa_entrega.ToString());
            return modeloMireria;
        }
    }
}
