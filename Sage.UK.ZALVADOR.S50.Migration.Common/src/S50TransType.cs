/*
 * Transaction type codes numbered 1 to 25 in declaration order with no gaps; no member is 0, so
 * default(S50TransType) matches no named code and an unset field stands out.
 */
namespace Sage.UK.ZALVADOR.S50.Migration.Common
    {
    public enum S50TransType
        {
        sdoSI = 1,
        sdoSC = 2,
        sdoSR = 3,
        sdoSA = 4,
        sdoSD = 5,
        sdoPI = 6,
        sdoPC = 7,
        sdoPP = 8,
        sdoPA = 9,
        sdoPD = 10,
        sdoBP = 11,
        sdoBR = 12,
        sdoCP = 13,
        sdoCR = 14,
        sdoJD = 15,
        sdoJC = 16,
        sdoVP = 17,
        sdoVR = 18,
        sdoCC = 19,
        sdoCD = 20,
        sdoPAI = 21,
        sdoPAO = 22,
        sdoCO = 23,
        sdoSP = 24,
        sdoPR = 25
        }
    }
