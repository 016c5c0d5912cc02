/*
 * Keeps closing settings for several clients behind a read-only view. It answers whether a client
 * may post on a date, using the first setting whose ClientID matches.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using static AlmeVo.Enums;

namespace Abstracts.General
{
    public abstract class ClientClosingSettingsABS
    {
        private List<ClientClosingSettingABS> _clientClosingSettings = new List<ClientClosingSettingABS>();
        public ReadOnlyCollection<ClientClosingSettingABS> ClientClosingSettings
        {
            get
            {
                return _clientClosingSettings.AsReadOnly();
            }
        }

        public bool AllowPostingToThisPeriod(int iClientID, ClosingTypes eClosingType, System.DateTime dtPostingDate)
        {
            var oClientClosingSetting = _clientClosingSettings.FirstOrDefault(c => c.ClientID.Equals(iClientID));
            // An unknown client is refused rather than allowed.
            if (oClientClosingSetting == null)
                return false;

            try
            {
                // Applies the same rule as ClientClosingSettingABS, strictly after by date only;
                // an unsupported type is refused through the catch.
                return dtPostingDate.Date > oClientClosingSetting.ClosingDate(eClosingType).Date;
            }
            catch
            {
                return false;
            }
        }
    }
}
