/*
 * Multilingual text that models only an en translation string, so Newtonsoft's default
 * deserialization ignores other languages.
 */
namespace UberEats.Api.Models.UberEatsModel.Menus
{
    public class MultiLanguageTextModel
    {
        public TranslationsModel translations { get; set; }
    }

    public class TranslationsModel
    {
        public string en { get; set; }
    }
}
