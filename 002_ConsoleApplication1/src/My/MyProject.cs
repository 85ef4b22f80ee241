/*
 * Holds one shared MyComputer and one MyApplication, created once with the class and handed out by
 * static getters.
 */
namespace ConsoleApplication1.My {
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Never)]
    internal static class MyProject {
        /// <summary>
        /// Readonly, so every Computer and Application call returns these same instances.
        /// </summary>
        private static readonly MyComputer computer = new MyComputer();
        private static readonly MyApplication application = new MyApplication();

        internal static MyComputer Computer {
            get {
                return computer;
            }
        }

        internal static MyApplication Application {
            get {
                return application;
            }
        }
    }
}
