namespace Mireria.PrintManager.Enums
{
    /// <summary>
    /// The spooler only distinguishes ESQUERDA/PADRAO (x=5) from the rest (x=60).
    /// </summary>
    public enum TipoAlinhamento
    {
        ESQUERDA = 0,
        PADRAO = 1,
        DIREITA = 2,
        CENTRALIZADO = 3,
        // Names the callers (025, 018, 003) use; Ignorar, as in 021, leaves the placing to the printer.
        Esquerda = ESQUERDA,
        Direita = DIREITA,
        Centralizado = CENTRALIZADO,
        Centro = CENTRALIZADO,
        Ignorar = 5
    }
}
