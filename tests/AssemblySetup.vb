' Windows Forms want a single-threaded apartment.
<Assembly: Apartment(System.Threading.ApartmentState.STA)>
