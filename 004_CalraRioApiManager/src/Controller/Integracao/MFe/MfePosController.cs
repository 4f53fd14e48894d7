/*
 * Reads the POS terminals registered for MFe stores from the remote API and maps them to local
 * IntegrarLojasMFePOS records. It also sends a local record back, creating or editing it depending
 * on its ID. Numeric ids from the API become strings locally and are parsed back to int when
 * sending.
 */
using System;
using System.Collections.Generic;
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.API.Util;
using Mireria.DataManager.Modelo;


namespace CalraRio.ApiManager.Controller.Integracao.MFe
{
    public class MfePosController:ControllerBase
    {
        public static List<IntegrarLojasMFePOS> GetAll()
        {
            var controller =
                new ControllerMfePos(GetConfig());
            var mfepos_data = controller.Get();
            var list = new List<IntegrarLojasMFePOS>();

            // Each API record becomes one local record; credenciadora and empresa ids are stored
            // as their string forms.
            foreach (var data in mfepos_data.data)
            {
                
                var pos=new IntegrarLojasMFePOS();
                pos.ID = data.id;
                pos.Descricao = data.descricao;
                pos.Serial = data.serial;
                pos.idAdquirente = data.credenciadora_id.ToString();
                pos.idLoja = data.empresa_id.ToString();
                list.Add(pos);
            }

            return list;
        }

        public static void EnviarPos(IntegrarLojasMFePOS pos)
        {
            try
            {
                var controller =
                        new IntegracaoBriveVo.API.Controller.ControllerMfePos(GetConfig());
                // Only description, acquirer id and serial are copied into the payload; idLoja is
                // not sent.
                MfePosInsert insert=new MfePosInsert();
                insert.descricao = pos.Descricao;
                insert.credenciadora_id = int.Parse(pos.idAdquirente);
                insert.serial = pos.Serial;
                // An ID of 0 marks a terminal that does not yet exist remotely, so it is added;
                // any other ID edits that remote record.
                if (pos.ID == 0)
                {
                    controller.Add(insert);
                }
                else
                {
                    controller.Edit(insert, pos.ID);
                }
            }
            catch (Exception ex)
            {
                // Errors are logged and swallowed, including a FormatException from a non-numeric
                // idAdquirente, so the caller gets no failure signal.
                LogException.Main(ex,"");
            }
        }
    }
}
