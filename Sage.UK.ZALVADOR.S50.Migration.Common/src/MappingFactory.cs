/*
 * Creates the mapping object for a mapping type by scanning a given assembly for classes that
 * implement IMappingInstance. Every CreateInstance call rescans the assembly and instantiates each
 * implementing class once, just to read its Type. It then builds a fresh instance of the matching
 * class, or returns a NullMapping when no class reports that type.
 */
using System.Collections.Generic;
using System.Reflection;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public class MappingFactory
    {
        private readonly Assembly _callingAssembly;

        public MappingFactory(Assembly callingAssembly)
        {
            _callingAssembly = callingAssembly;
        }

        public IMappingInstance CreateInstance(EMappingType mappingType)
        {
            var type = GetTypeToCreate(mappingType);

            return type == null ? new NullMapping() : System.Activator.CreateInstance(type) as IMappingInstance;
        }

        private System.Type GetTypeToCreate(EMappingType mappingType)
        {
            // For each mapping type, match creation of the instance of the class
            var types = LoadTypesToReturn();
            foreach (var mapping in types)
            {
                if (mapping.Key == mappingType)
                {
                    return types[mappingType];
                }
            }
            return null;
        }
        // load all classes that are an IMappingInstance.

        private Dictionary<EMappingType, System.Type> LoadTypesToReturn()
        {
            var typesToReturn = new Dictionary<EMappingType, System.Type>();

            foreach (System.Type tsType in _callingAssembly.GetTypes())
            {
                // The interface is matched by its full name, and each match needs a public
                // parameterless constructor for the instantiation below.
                if (tsType.GetInterface(typeof(IMappingInstance).ToString()) != null)
                {
                    var mappingInstance = (IMappingInstance) tsType.Assembly.CreateInstance(tsType.FullName);
                    if (mappingInstance == null)
                    {
                        // A null result means no instance was produced; the class is logged and
                        // left out of the table.
                        Status.Debug(this, "mappingInstance is null");
                    }
                    else
                    {
                        // Add throws if two classes report the same Type, which makes
                        // CreateInstance fail for every mapping type.
                        typesToReturn.Add(mappingInstance.Type, tsType);
                    }
                }
            }

            return typesToReturn;
        }
    }
}
