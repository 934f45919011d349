/*
 * Supplies fixed text labels for building use categories as get-only properties with initialisers,
 * so every instance carries the same strings and none can be changed after construction. Each
 * label starts with a category code such as 1a, 2 or 5d, then an underscore, then a description,
 * which keeps the code and the wording together in one value. Several lettered groups end with an
 * Others label that takes any use not listed separately within that group.
 */
namespace Phase2.Model.Parameters
{
    public class BuildingCategoryParameters
    {
        /// <summary>
        /// Category 1 covers housing: 1a for single houses, two 1b labels told apart by how the
        /// flats are reached from each staircase, and 1c for tenement houses.
        /// </summary>
        public string SingleFamilyHouseUpToThreeStoreysHigh { get; } = "1a_Single family house up to three storeys high";
        public string FlatsWithCorridorOrBalconyAccessHavingFiveOrMoreFlatsOnEachFloorServedByEachStaircase { get; } = "1b_Flats with corridor or balcony access having five or more flats on each floor served by each staircase";
        public string FlatsNotCoveredByTheAbove { get; } = "1b_Flats not covered by the above";
        public string TenementHouses { get; } = "1c_Tenement houses";

        /// <summary>
        /// Category 2 has no letter after the number, so every label here starts with "2_",
        /// including its Others label.
        /// </summary>
        public string BoardingHouses { get; } = "2_Boarding houses";
        public string HostelsHotelsMotelsGuesthouses { get; } = "2_Hostels, hotels, motels, Guesthouses";
        public string Dormitories { get; } = "2_Dormitories";
        public string OthersCategory2 { get; } = "2_Others";

        /// <summary>
        /// Category 3 is split into 3a for care and nursery uses, where hospital patient care areas
        /// have their own label apart from the rest of a hospital, and 3b for detention.
        /// </summary>
        public string DayCareCentresNurseriesChildCareCentres { get; } = "3a_Day care centres, nurseries, child care centres";
        public string HospitalsAreasOtherThanThePatientCareAreas { get; } = "3a_Hospitals (areas other than the patient care areas)";
        public string PatientCareAreas { get; } = "3a_Patient care areas";
        public string OthersCategory3a { get; } = "3a_Others";
        public string DetentionAndCorrectionalCentres { get; } = "3b_Detention and Correctional Centres";
        /// <summary>
        /// 4a covers office uses and 4b retail and public-facing commercial uses; retail shops are
        /// split by floor, with basement up to 2/F in one label and 3rd floor and above in another.
        /// </summary>
        public string OfficesOfficeStaffRooms { get; } = "4a_Offices/ Office staff rooms";
        public string OfficesBoardRoomsConferenceRoomsFunctionRooms { get; } = "4a_Offices Board rooms, conference rooms, function rooms";
        public string OthersCategory4a { get; } = "4a_Others";
        public string RetailShopsDepartmentStoresIncludingArcadeAndCommonAreasBasementGF1F2F { get; } = "4b_Retail shops / Department Stores (including arcade and common areas) Basement, G/F, 1/F & 2/F";
        public string RetailShopsDepartmentStoresIncludingArcadeAndCommonAreas3rdFloorAbove { get; } = "4b_Retail shops / Department Stores (including arcade and common areas) 3rd floor & above";
        public string MarketsSupermarketsShowroomsJewelleryAndGoldsmithShopsPawnShopsAndMoneyChangers { get; } = "4b_Markets, supermarkets, showrooms, jewellery and goldsmith shops, pawn shops and money changers";
        /// <summary>
        /// The property name keeps the accented é from its label, which C# allows because
        /// identifiers may contain Unicode letters.
        /// </summary>
        public string CaféRestaurantsDiningAreasLoungesBarsAndPubs { get; } = "4b_Café, restaurants, dining areas, lounges, bars and pubs";
        public string BankingHallsBettingHallsPlacesWithPublicInformationOrServiceCountersPublicAreas { get; } = "4b_Banking halls/ Betting halls/ Places with public information or service counters (public areas)";
        public string OthersCategory4b { get; } = "4b_Others";

        /// <summary>
        /// 5a covers assembly and entertainment uses; cinemas and sports facilities each get
        /// several labels, told apart by seating type or by the area within the venue.
        /// </summary>
        public string ArtGalleries { get; } = "5a_Art galleries";
        public string ExhibitionAreasMuseums { get; } = "5a_Exhibition areas, museums";
        public string CinemasTheatresSeatingAreas { get; } = "5a_Cinemas/ Theatres (Seating areas)";
        public string CinemasTheatresFoyerAreas { get; } = "5a_Cinemas/ Theatres (Foyer areas)";
        public string DanceFloors { get; } = "5a_Dance floors";
        public string SportsStadiaIndoorSportsFacilitiesStandingOrRemovableSeating { get; } = "5a_Sports Stadia/ Indoor sports facilities (standing or removable seating)";
        public string SportsStadiaIndoorSportsFacilitiesFixedSeating { get; } = "5a_Sports Stadia/ Indoor sports facilities (fixed seating)";
        public string SportsStadiaIndoorSportsFacilitiesBenchSeating { get; } = "5a_Sports Stadia/ Indoor sports facilities (bench seating)";
        public string IndoorSportsFacilitiesSportsActivityAreas { get; } = "5a_Indoor sports facilities Sports / activity areas";
        public string OthersCategory5a { get; } = "5a_Others";

        /// <summary>
        /// 5b groups libraries with reading, study, class and lecture rooms.
        /// </summary>
        public string Libraries { get; } = "5b_Libraries";
        public string ReadingRoomsStudyRooms { get; } = "5b_Reading rooms, study rooms";
        public string ClassroomsNotCoveredByEducationOrdinanceLectureRooms { get; } = "5b_Classrooms not covered by the Education Ordinance, lecture rooms";
        public string OthersCategory5b { get; } = "5b_Others";

        /// <summary>
        /// 5c has one transport label and no Others label, while 5d splits public halls by
        /// removable or fixed seating before listing other communal uses.
        /// </summary>
        public string TransportFacilitiesLikePassengerTerminalsRailwayStations { get; } = "5c_Transport facilities like passenger terminals, railway stations";
        public string PublicHallsAssemblyHallsConferenceHallsRemovableSeatingViewingGalleries { get; } = "5d_Public halls, assembly halls, conference halls (removable seating)/ Viewing galleries";
        public string PublicHallsAssemblyHallsConferenceHallsFixedSeating { get; } = "5d_Public halls, assembly halls, conference halls (fixed seating)";
        public string GymnasiaSwimmingPool { get; } = "5d_Gymnasia/ Swimming Pool";
        public string Columbaria { get; } = "5d_Columbaria";
        public string ReligiousInstitutions { get; } = "5d_Religious institutions";
        public string FuneralParlours { get; } = "5d_Funeral parlours";
        public string OthersCategory5d { get; } = "5d_Others";

        /// <summary>
        /// 6a to 6c cover industrial, storage and hazardous goods premises, and 7 and 8 each have a
        /// single label, for car parks and plant rooms.
        /// </summary>
        public string CommercialLaundriesLaboratories { get; } = "6a_Commercial Laundries/ Laboratories";
        public string FactoriesWorkshops { get; } = "6a_Factories / Workshops";
        public string CommercialKitchens { get; } = "6a_Commercial Kitchens";
        public string OthersCategory6a { get; } = "6a_Others";
        public string Warehouses { get; } = "6b_Warehouses";
        public string StorageManufacturingOfHazardousDangerousGoodsPremises { get; } = "6c_Storage, manufacturing of hazardous/ dangerous goods premises";
        public string Carparks { get; } = "7_Carparks";
        public string PlantRoomsSwitchRoomsTransformerRoomsEtc { get; } = "8_Plant rooms, switch rooms, transformer rooms, etc.";
    }
}
