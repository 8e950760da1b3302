// Names the program's files use with a short prefix (DB., PDMCad.) and the VB forms it joins (SMAP6.DBAdmin).
global using DB = AlleVia.SMAP.Base.DB;
global using PDMCad = AlleVia.SMAP.Base.PDMCad;
global using SMAP6.DBAdmin;
