namespace Alrarel.BarraDeTitulo
{
    /// <summary>
    /// How BarraTitulo shows its video and help buttons. No member is 0, so the default value hides both.
    /// </summary>
    public enum ViewOptions
    {
        Image = 1,
        Text = 2,
        ImageAndText = 3,

        // Names the screens use to show both, as ImageAndText does.
        Enabled = ImageAndText,
        Visible = ImageAndText,
        Visivel = ImageAndText,
        Mostrar = ImageAndText,
        Exibir = ImageAndText,
        AWAYS = ImageAndText,

        // Names the screens use for the rest: like any value but the three above, they hide both.
        Invisible = 4,
        Hide,
        Hidden,
        Ocultar,
        None,
        no,
        False,
        NEVER,
        Inativo,
        Erase,
        NAO_PERMITIDO,
        NoDefinido,
        Auto,
        AutoHide,
        Automatic,
        Default,
        OnNotFound,
        Pequena,
        Novo
    }
}
