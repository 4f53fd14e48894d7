/*
 * Customer data for an order: name, phone fields, delivery details and an encrypted cpf_tax_id
 * that cpf_capturado decrypts when read.
 */
using System;
using UberEats.Api.Helper;

namespace UberEats.Api.Models.UberEatsModel.Orders
{
    public class EaterModel
    {
        public string first_name { get; set; }
        public string last_name { get; set; }
        public string phone { get; set; }
        public string phone_code { get; set; }
        public DeliveryModel delivery { get; set; }
        public CpfTaxModel cpf_tax_id { get; set; }

        /// <summary>
        /// Recomputed on every read by SecurityData.DecryptCpf, with every double quote removed
        /// from the result. Returns null without cpf_tax_id. Newtonsoft serializes getter-only
        /// properties by default, so serializing an EaterModel also runs this decryption.
        /// </summary>
        public string cpf_capturado
        {
            get
            {
                if (cpf_tax_id != null)
                    return SecurityData.DecryptCpf(cpf_tax_id.key, cpf_tax_id.ciphertext, SecurityProcessKey.ProcessoEmHomologacao).Replace("\"", "");
                else
                    return null;
            }
        }
    }
}
