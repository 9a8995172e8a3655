/*
 * Tests the wizard's navigation, branching, chapter titles, company page and welcome page against
 * the real plug-in manager. Wizard builds a handler from (chapter, key, page, branch) tuples in
 * order of adding and gives it a panel to show pages in. AsProgram runs a static callback in a
 * separate application domain set up like the program's. The callback hands its results back as
 * string arrays stored with SetData and read with GetData before the domain is unloaded. Start
 * builds and shows the form the welcome-page tests read controls from.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Sage.UK.ZALVADOR.Migration.Wizard;
using Sage.UK.ZALVADOR.Migration.Wizard.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Sage.UK.ZALVADOR.S50.Migration.Common.Contracts;
using Sage.UK.ZALVADOR.S50.Migration.Common.Resources;
using Xunit;
using ButtonState = Sage.UK.ZALVADOR.Migration.Wizard.ButtonState;

namespace Security.Tests
{
    /// <summary>
    /// The wizard handler (011) as Migration.Run joins it: with the real plug-in manager over Plugins/.
    /// </summary>
    public class WizardTests
    {
        /// <summary>A plain page with a title, optionally left out of the Back history.</summary>
        private class StepPage : MigrationPage
        {
            /// <summary>
            /// The handler's PageTitle reports this title, which is what the navigation tests
            /// compare; inHistory false makes Back step over the page.
            /// </summary>
            public StepPage(string title, bool inHistory = true)
            {
                PageTitle = title;
                IncludeInHistory = inHistory;
            }

            /// <summary>
            /// Content carries only the page name, so a test can tell which page's content the
            /// handler kept under a key.
            /// </summary>
            public override IPageContent GetContent() => new SelectCompanyModel { PageName = PageName };
        }

        /// <summary>
        /// Branching strategy that always names one fixed page key as the next page.
        /// </summary>
        private class GoTo : IBranchingStrategy
        {
            public GoTo(string page) => NextPage = page;
            public string NextPage { get; }
        }

        /// <summary>
        /// Pages are added in tuple order, and a null branch takes the default next page. A
        /// throwaway panel is filled so the pages have a container before any navigation.
        /// </summary>
        private static WizardHandler Wizard(PluginManager plugins, params (Chapters chapter, string key, MigrationPage page, IBranchingStrategy branch)[] pages)
        {
            var handler = new WizardHandler(plugins);
            foreach (var p in pages)
                handler.AddPage(p.chapter, p.page, p.key, p.branch);
            handler.FillPageContainer(new Panel());
            return handler;
        }

        /// <summary>
        /// Runs the callback in a domain set up as the program's: named after the wizard's exe in the
        /// run folder (the update check compares its answer with that file's version) and reading
        /// the tests' config. Gives the values the callback stored under the names.
        /// </summary>
        private static string[][] AsProgram(CrossAppDomainDelegate callback, params string[] names)
        {
            // Trimming and then appending one separator makes the base end in exactly one
            // separator, whether or not the current one already did.
            var setup = new AppDomainSetup
            {
                ApplicationBase = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar,
                ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            };
            // The domain's friendly name is the wizard assembly's file name, the name the update
            // check compares against.
            var program = AppDomain.CreateDomain(Path.GetFileName(typeof(WizardForm).Assembly.Location), null, setup);
            try
            {
                program.DoCallBack(callback);
                // Values are read here, inside the try, because the domain is unloaded in finally.
                // A name the callback never stored gives null from GetData, so its entry is null.
                return names.Select(n => (string[])program.GetData(n)).ToArray();
            }
            finally
            {
                AppDomain.Unload(program);
            }
        }

        /// <summary>The wizard form as Migration.Run builds it, shown on its welcome page.</summary>
        private static WizardForm Start()
        {
            var form = new WizardForm(new WizardHandler(new PluginManager()), "#MigrationTool_BannerTitle#");
            form.Show();
            return form;
        }

        private static void StoreWelcomeChoices()
        {
            using (var form = Start())
            {
                // Find with true searches nested controls, and [0] throws if no control has the
                // name. The items are cast to strings so the array can cross back to the test's
                // domain.
                foreach (var name in new[] { "SourcePluginsCombo", "TargetPluginsCombo" })
                    AppDomain.CurrentDomain.SetData(name, ((ComboBox)form.Controls.Find(name, true)[0]).Items.Cast<string>().ToArray());
            }
        }

        private static void StoreWelcomeWarningAndNext()
        {
            using (var form = Start())
            {
                var toast = (MessageToast)form.Controls.Find("WelcomePage", true)[0].Controls.Find("messageToast", true)[0];
                var banner = form.Controls.Find("PageBanner", true)[0];
                // Captured before Next is clicked: toast visibility, toast message and banner
                // text, in that order.
                var atStart = new[] { toast.Visible.ToString(), toast.Message, banner.Text };
                ((Button)form.Controls.Find("nextButton", true)[0]).PerformClick();
                AppDomain.CurrentDomain.SetData("atStart", atStart);
                // After Next, only visibility and banner text are kept, so the banner text sits at
                // index 1 here rather than 2.
                AppDomain.CurrentDomain.SetData("afterNext", new[] { toast.Visible.ToString(), banner.Text });
            }
        }

        [Fact]
        public void Start_OffersTheSources_AndTheTargetsAConverterPairsWithThem()
        {
            // A static method, so the delegate runs in the other domain without needing a test
            // instance.
            var choices = AsProgram(StoreWelcomeChoices, "SourcePluginsCombo", "TargetPluginsCombo");

            Assert.Equal(new[] { "Sage 50 Accounting (Canada)" }, choices[0]);
            Assert.Equal(new[] { "Sage Accounting", "SBC Payroll" }, choices[1]);
        }

        /// <summary>
        /// The update check's out-of-date answer (MigrationToolLatestVersion in the tests' config is
        /// newer than the program): the welcome page warns once, and Next still moves on.
        /// </summary>
        [Fact]
        public void Start_WhenTheUpdateCheckAnswersANewerVersion_WarnsOnceOnTheWelcomePage()
        {
            var pages = AsProgram(StoreWelcomeWarningAndNext, "atStart", "afterNext");

            // Take(2) checks visibility and message only, leaving the banner text at index 2 for
            // the comparison below.
            Assert.Equal(new[] { "True", ResourceUtil.GetString("VersionOutOfDate_Warn") }, pages[0].Take(2));
            Assert.Equal("False", pages[1][0]);
            // A changed banner text shows that Next moved to another page despite the warning.
            Assert.NotEqual(pages[0][2], pages[1][1]);
        }

        [Fact]
        public void NextAndBack_FollowTheHistory_SkipPagesLeftOutOfIt_AndDropTheContentReturnedTo()
        {
            var handler = Wizard(new PluginManager(),
                (Chapters.SelectCompany, "A", new StepPage("A"), null),
                (Chapters.Settings, "B", new StepPage("B", inHistory: false), null),
                (Chapters.Migrate, "C", new StepPage("C"), null));
            handler.SetWizardPage("A");

            handler.OnNextClick();
            Assert.Equal("B", handler.PageTitle);
            // The content of the page just left stays stored under its key.
            Assert.Equal("A", handler.Contents.PageContent("A").PageName);
            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
            Assert.Equal(ButtonState.Enabled, handler.BackButtonEnabled());

            // Back from C steps over B, which is left out of history, and lands on A. A's stored
            // content is then replaced by a NullPageModel, and Back is hidden on the first page.
            handler.OnBackClick();
            Assert.Equal("A", handler.PageTitle);
            Assert.IsType<NullPageModel>(handler.Contents.PageContent("A"));
            Assert.Equal(ButtonState.Hidden, handler.BackButtonEnabled());
        }

        [Fact]
        public void Branch_OverridesTheOrderOfAdding_AndThePagesAfterItChainOnByDefault()
        {
            var handler = Wizard(new PluginManager(),
                (Chapters.SelectCompany, "A", new StepPage("A"), new GoTo("C")),
                (Chapters.Settings, "B", new StepPage("B"), null),
                (Chapters.Mappings, "C", new StepPage("C"), null),
                (Chapters.Migrate, "D", new StepPage("D"), null));
            handler.SetWizardPage("A");

            // A's GoTo("C") skips B, and C's null branch continues to D, the page added after it.
            // Started on B, the null branch also reaches C.
            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
            handler.OnNextClick();
            Assert.Equal("D", handler.PageTitle);
            handler.SetWizardPage("B");
            handler.OnNextClick();
            Assert.Equal("C", handler.PageTitle);
        }

        /// <summary>
        /// The company page over the sample companies starts on the first one listed; a company
        /// file typed over its path is named after that file (the export file takes the name),
        /// while choosing a listed row still gives the row's name.
        /// </summary>
        [Fact]
        public void CompanySelection_NamesTheCompanyOfThePathGiven_TypedOrChosenInTheList()
        {
            var plugins = new PluginManager();
            plugins.Attach("Sage50CA", "BelviVan");
            var page = new CompanySelectionPage();
            page.Initialize("Company", new WizardHandler(plugins), plugins);
            using (var form = new Form())
            {
                form.Controls.Add(page);
                form.Show();
                // Beginning the page fills the companies grid, and the first listed row, "Cash
                // Company", becomes the selection.
                page.OnPageBegin();
                var path = page.Controls.Find("txtCompanyBrowse", true)[0];
                Assert.Equal("Cash Company", ((SelectCompanyModel)page.GetContent()).CompanyName);

                // Per the assertion below, "Other_Company.SAI" gives "Other Company": the
                // underscore becomes a space and the extension is dropped, while the full path is
                // kept as CompanyPath.
                var typed = Path.Combine(Path.GetTempPath(), "Other_Company.SAI");
                path.Text = typed;
                var content = (SelectCompanyModel)page.GetContent();
                Assert.Equal("Other Company", content.CompanyName);
                Assert.Equal(typed, content.CompanyPath);

                var grid = (DataGridView)page.Controls.Find("CompaniesGrid", true)[0];
                // The indexer is column then row, so this selects the second row, and the name
                // comes from that row rather than the typed path.
                grid.CurrentCell = grid[1, 1];
                Assert.Equal("Sample Company", ((SelectCompanyModel)page.GetContent()).CompanyName);
            }
        }

        [Fact]
        public void ConvertersChapterNames_ShowUnderTheWizardsFiveDistinctChapters()
        {
            // Each chapter is paired with the index of its expected title in GetChapters' result.
            // The eight chapters fold into five titles; for example, Chapter1 and SourceData both
            // map to title 1.
            var chapters = new[]
            {
                (Chapters.BeforeYouStart, 0), (Chapters.Chapter1, 1), (Chapters.SourceData, 1), (Chapters.Chapter2, 2),
                (Chapters.Chapter3, 3), (Chapters.Destination, 3), (Chapters.Chapter4, 4), (Chapters.Start, 4)
            };
            // One page per chapter, keyed P0 to P7, with no branching.
            var handler = Wizard(new PluginManager(), chapters.Select((c, i) => (c.Item1, "P" + i, (MigrationPage)new StepPage("P" + i), (IBranchingStrategy)null)).ToArray());
            var titles = handler.GetChapters();

            Assert.Equal(5, titles.Distinct().Count());
            // No title may still contain a "#" marker or the text "ChatperTitle".
            Assert.DoesNotContain(titles, t => t.Contains("#") || t.Contains("ChatperTitle"));
            for (var i = 0; i < chapters.Length; i++)
            {
                handler.SetWizardPage("P" + i);
                // Setting each page in turn must report its chapter's expected title as the
                // current chapter.
                Assert.Equal(titles[chapters[i].Item2], handler.CurrentChapter);
            }
        }
    }
}
