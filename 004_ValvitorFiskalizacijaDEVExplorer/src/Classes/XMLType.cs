/*
 * Lists seven XML kinds; without explicit values they are numbered 0 to 6 in declaration order.
 */
namespace Valvitor.FiskalizacijaDEV.Explorer.Classes
{
    public enum XMLType
    {
        RacunZahtjev,
        RacunZahtjevWithSignature,
        RacunOdgovor,
        PoslovniProstorZahtjev,
        PoslovniProstorZahtjevWithSignature,
        PoslovniProstorOdgovor,
        Unknown
    }
}
