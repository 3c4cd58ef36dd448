/*
 * Builds a fixed list of software entries, each holding a name and decimal Id, and finds an entry
 * by Id by rebuilding and scanning that list.
 */
using System.Collections;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace LockData
{
    public class DormeliaSoftManager
    {
        public ArrayList AllSoftName()
        {
            ArrayList ret = new ArrayList();

            // The list holds one entry, with Id 15 converted from a string.
            ret.Add(AddSoft("سامانه املاك", Conversions.ToDecimal("15")));

            return ret;
        }

        private RequireClass.SaveItem.PublicSoftwareSaveItem AddSoft(string SoftName, decimal Id)
        {
            RequireClass.SaveItem.PublicSoftwareSaveItem S;

            S = new RequireClass.SaveItem.PublicSoftwareSaveItem();
            S.Name = SoftName;
            S.Id = Id; ;
            return S;
        }

        public RequireClass.SaveItem.PublicSoftwareSaveItem RetSoftNameById(int Id)
        {
            ArrayList XXX = AllSoftName();
            RequireClass.SaveItem.PublicSoftwareSaveItem S;

            foreach (var S_loopVariable in XXX)
            {
                S = (RequireClass.SaveItem.PublicSoftwareSaveItem)S_loopVariable;
                // The int argument is widened to decimal for comparison, so 15 returns this entry
                // and any other value falls through to null.
                if (S.Id == (decimal)Id)
                    return S;
            }

            return null;
        } 

       
    }

}
