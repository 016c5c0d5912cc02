using System.Collections.Generic;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk
{
    //Result<TResourceType>
    [XmlRootAttribute("Result")]
    public class Result<TResourceType>
        where TResourceType : ResourceType
    {
        
        //Count <long>
        public long Count { get; set; }

        //Data<List<TResourceType>>
        public List<TResourceType> Data { get; set; }

    }
}
