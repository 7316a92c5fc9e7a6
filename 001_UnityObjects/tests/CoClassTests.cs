using System;
using System.Linq;
using System.Runtime.InteropServices;
using UnityObjects;
using Xunit;

namespace UnityObjects.Tests
{
    public class CoClassTests
    {
        // `new MLibProxy()` compiles to creating the class that MLibProxy's CoClass attribute
        // names, cast to MLibProxy; that holds only if the class implements the interface.
        [Fact]
        public void EveryCoClassInterfaceNamesAClassThatImplementsIt()
        {
            var coclassInterfaces = typeof(MLibProxy).Assembly.GetTypes()
                .Where(t => t.IsInterface && t.IsDefined(typeof(CoClassAttribute), false))
                .ToList();
            Assert.NotEmpty(coclassInterfaces);

            var failures = coclassInterfaces
                .Select(i => new { Interface = i, Class = ((CoClassAttribute)i.GetCustomAttributes(typeof(CoClassAttribute), false)[0]).CoClass })
                .Where(p => p.Class == null || !p.Class.IsClass || !p.Interface.IsAssignableFrom(p.Class))
                .Select(p => p.Interface.Name + " -> " + (p.Class == null ? "null" : p.Class.Name))
                .ToList();
            Assert.Empty(failures);
        }
    }
}
